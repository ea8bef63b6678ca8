' Checks whether a URL answers and downloads a file over HTTP to a given or chosen path. IstOnline
' sends one request with a five-second timeout and reports whether a response came back.
' HttpDownload.Show settles the target, asking through a save dialog when none is given. It stores
' source, target and timeout in shared fields and runs the transfer through either the Download
' dialog or StartDownload. Afterwards it switches the working folder back to the startup folder.
Imports System.IO
Imports System.Net

Public Class Online

    Public Shared Function IstOnline(ByVal Url As String)
        Dim HttpSeite As HttpWebRequest
        Dim HttpAntwort As HttpWebResponse
        Try
            HttpSeite = CType(HttpWebRequest.Create(Url), HttpWebRequest)
            HttpSeite.Timeout = 5000
            ' GetResponse throws WebException for error status codes and timeouts, so only a
            ' successful answer within 5000 ms counts as online.
            HttpAntwort = CType(HttpSeite.GetResponse, HttpWebResponse)
            HttpAntwort.Close()
            HttpAntwort = Nothing
            HttpSeite = Nothing
            IstOnline = True
        Catch ex As Exception
            IstOnline = False
        End Try
    End Function

    Public Class HttpDownload
        ''' <summary>
        ''' Hold the current request while the Download dialog runs; StartDownload reads its
        ''' timeout, in milliseconds as text, from DownloadTimeout and not from a parameter, so the
        ''' field must be set before each call.
        ''' </summary>
        Public Shared DownloadQuelle, DownloadZiel, DownloadTimeout As String
        Public Shared Function Show(ByVal QuellUrl As String, Optional ByVal Ziel As String = "", Optional ByVal ZeigeFehlermeldung As Boolean = True, Optional ByVal ZeigeDialog As Boolean = True, Optional ByVal Timeout As Integer = 15000) As Boolean
            Dim StartupOrdner As String = Application.StartupPath
            Show = False
            If Ziel = "" Then
                Dim Dialog As New SaveFileDialog
                With Dialog
                    ' The last chosen folder is read from LiveUpdate.ini in the startup folder,
                    ' falling back to the startup folder, and is created if it no longer exists.
                    .InitialDirectory = CStr(Ini.IniLese("Standard", "HttpDownload", StartupOrdner, MyStrings.Backslash(Application.StartupPath, False, False, False) & "LiveUpdate.ini"))
                    .FileName = Path.GetFileName(QuellUrl)
                    If Not Directory.Exists(.InitialDirectory) Then Directory.CreateDirectory(.InitialDirectory)
                    .Title = "Datei speichern unter"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Ini.IniSchreibe("Standard", "HttpDownload", Path.GetDirectoryName(.FileName), MyStrings.Backslash(Application.StartupPath, False, False, False) & "LiveUpdate.ini")
                        Ziel = .FileName
                    Else
                        Return False 'Falls abgebrochen wurde, sofort zurück, nicht mehr im Festplatten schreibfach ungewollt rums rumfummeln.
                    End If
                End With
            End If
            DownloadQuelle = QuellUrl
            DownloadZiel = Ziel
            DownloadTimeout = CStr(Timeout)
            If ZeigeDialog Then
                Dim F As New Download
                ' The dialog's Fehlermeldungen check box carries ZeigeFehlermeldung; only
                ' DialogResult.OK counts as success.
                F.Fehlermeldungen.Checked = ZeigeFehlermeldung
                If F.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
            Else
                Show = CBool(StartDownload(DownloadQuelle, DownloadZiel, ZeigeFehlermeldung))
            End If
            ' The save dialog or the transfer can change the working folder, so it is reset to the
            ' startup folder whatever the outcome.
            ChDrive(StartupOrdner)
            ChDir("\")
            ChDir(StartupOrdner)
            Return Show
        End Function

        Private Shared Function StartDownload(ByVal Quelle As String, ByVal Ziel As String, ByVal ZeigeFehlermeldung As Boolean)
            Dim BinRead As BinaryReader
            Dim Puffer(1024) As Byte
            Dim Bytes As Integer
            Dim BinWrite As BinaryWriter
            Try
                Dim HttpSeite As HttpWebRequest = CType(HttpWebRequest.Create(Quelle), HttpWebRequest)
                HttpSeite.Timeout = CInt(DownloadTimeout)
                Dim HttpAntwort As HttpWebResponse = CType(HttpSeite.GetResponse, HttpWebResponse)
                Application.DoEvents()
                ' A redirect makes ResponseUri differ from the requested address, ignoring case;
                ' that is reported as not found and returns False before any file is created.
                If LCase(HttpAntwort.ResponseUri.ToString) <> LCase(Quelle) Then
                    If ZeigeFehlermeldung Then
                        Meldung.Fehlermeldung(Chr(34) & Quelle & Chr(34) & " konnte nicht gefunden " & "werden.")
                    End If
                    HttpAntwort.Close()
                    Return False
                End If
                ' FileMode.Create replaces any existing file at Ziel.
                Dim Datei As New FileStream(Ziel, FileMode.Create)
                Try
                    BinRead = New BinaryReader(HttpAntwort.GetResponseStream)
                    BinWrite = New BinaryWriter(Datei)
                    Do
                        ' Copies in 1024-byte chunks until Read returns 0 at the end of the
                        ' response stream; that last Write writes nothing.
                        Bytes = BinRead.Read(Puffer, 0, 1024)
                        BinWrite.Write(Puffer, 0, Bytes)
                    Loop Until Bytes = 0
                    BinWrite.Close()
                    BinRead.Close()
                Finally
                    ' Closing the file and the response here runs even when copying fails, before
                    ' the outer Catch reports the error.
                    Datei.Close()
                    HttpAntwort.Close()
                End Try
            Catch ex As Exception
                Dim Meldungstext As String = ex.Message
                ' The message is adapted before showing: URI becomes URL, the German
                ' name-resolution text becomes a plainer one, and "(404) " is replaced by the file
                ' name set off by blank lines.
                Meldungstext = Replace(Meldungstext, "URI", "URL")
                Meldungstext = Replace(Meldungstext, "Remotename konnte nicht aufgelöst werden", "Server wurde nicht gefunden")
                Meldungstext = Replace(Meldungstext, "(404) ", vbCrLf & vbCrLf & Path.GetFileName(Quelle) & vbCrLf & vbCrLf)
                If ZeigeFehlermeldung Then
                    Meldung.Fehlermeldung(Meldungstext)
                End If
                Return False
            End Try
            Return True
        End Function

    End Class

End Class
