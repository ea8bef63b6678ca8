' Stand-in for SendFileTo.MAPI (Windows Simple MAPI mail): keeps each message as an .eml file in <temp>/SendFileTo.
Imports System.Collections.Generic
Imports System.IO

Namespace SendFileTo
    Public Class MAPI
        Private Empfänger As New List(Of String)
        Private Anhänge As New List(Of String)

        Public Sub AddRecipientTo(ByVal Adresse As String)
            Empfänger.Add(Adresse)
        End Sub

        Public Sub AddAttachment(ByVal Datei As String)
            Anhänge.Add(Datei)
        End Sub

        ''' <summary>Keeps the message (recipients, subject, text, attachment paths) and returns 0 (sent).</summary>
        Public Function SendMailDirect(ByVal Betreff As String, ByVal Text As String) As Integer
            Dim Ordner As String = Path.Combine(Path.GetTempPath(), "SendFileTo")
            Directory.CreateDirectory(Ordner)
            Dim Nachricht As New Text.StringBuilder
            Nachricht.AppendLine("To: " & String.Join(", ", Empfänger.ToArray()))
            Nachricht.AppendLine("Subject: " & Betreff)
            For Each Anhang As String In Anhänge
                Nachricht.AppendLine("X-Attachment: " & Anhang)
            Next
            Nachricht.AppendLine()
            Nachricht.AppendLine(Text)
            File.WriteAllText(Path.Combine(Ordner, DateTime.Now.ToString("yyyyMMdd_HHmmss_fffffff") & ".eml"), Nachricht.ToString())
            Return 0
        End Function
    End Class
End Namespace
