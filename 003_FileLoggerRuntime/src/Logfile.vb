' Appends one line of text to a log file, creating the log's folder if needed; error entries are
' also copied, without timestamp or formatting, to fehler.log in the same folder.
Imports System.IO

Public Class Logfile

    Public Shared Sub Schreibe(ByVal Logfile As String, ByVal Text As String, Optional ByVal VorherAbsatzEinfügen As Boolean = False, Optional ByVal ZeitEinfügen As Boolean = True, Optional ByVal Einrücken As Boolean = False, Optional ByVal FehlerLog As Boolean = False)
        On Error Resume Next

        Dim LFDatei As Integer, LogOrdner As String

        ' The same file number serves fehler.log and the main log, which works because the first
        ' file is closed before the second is opened.
        LFDatei = FreeFile()
        LogOrdner = Path.GetDirectoryName(Logfile)

        If Not Directory.Exists(LogOrdner) Then Directory.CreateDirectory(LogOrdner)

        'Bei Fehlern sollte zusätzlich in die Logdatei fehler.log geschrieben werden
        If FehlerLog Then
            FileOpen(LFDatei, Path.Combine(LogOrdner, "fehler.log"), OpenMode.Append)
            PrintLine(LFDatei, Text)
            FileClose(LFDatei)
        End If

        FileOpen(LFDatei, Logfile, OpenMode.Append)

        ' Empty text is written as a blank line without timestamp, tab or leading break.
        If Text <> "" Then
            If ZeitEinfügen Then Text = Now & vbTab & Text
            If Einrücken Then Text = vbTab & Text
            ' Order matters: the tab goes before the timestamp and the line break before both,
            ' giving newline, tab, time, tab, text.
            If VorherAbsatzEinfügen Then Text = vbNewLine & Text
        End If

        PrintLine(LFDatei, Text)
        FileClose(LFDatei)

    End Sub

End Class
