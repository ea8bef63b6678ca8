Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Mail over SMTP. Versandmeldung holds the outcome of the last send (the callers log it or show
''' it on failure). The callers pass their first recipient also as the sender (Von).
''' </summary>
Public Class MAPI
    Public Shared Versandmeldung As String = ""

    ''' <param name="SmtpServer">Host, or host:port (port 25 when none is given)</param>
    ''' <param name="Anhänge">File names to attach, or Nothing</param>
    Public Shared Function EmailSenden(ByVal Betreff As String, ByVal Text As String, ByVal An As String, ByVal Von As String, ByVal SmtpServer As String, ByVal User As String, ByVal Passwort As String, Optional ByVal Anhänge As ArrayList = Nothing) As Boolean
        Try
            ' Mono's MailMessage leaves its attachments' files open: Dateianhänge closes them, sent or not.
            Using Mail As New MailMessage(Von, An, Betreff, Text), Dateianhänge = Mail.Attachments
                If Anhänge IsNot Nothing Then
                    For Each Anhang As String In Anhänge
                        Mail.Attachments.Add(New Attachment(Anhang))
                    Next
                End If
                Dim Server() As String = SmtpServer.Split(":"c)
                Using Client As New SmtpClient(Server(0), If(Server.Length > 1, CInt(Server(1)), 25))
                    If User <> "" Then Client.Credentials = New NetworkCredential(User, Passwort)
                    Client.Send(Mail)
                End Using
            End Using
            Versandmeldung = "E-Mail """ & Betreff & """ an " & An & " versandt"
            Return True
        Catch ex As Exception
            Versandmeldung = "E-Mail """ & Betreff & """ an " & An & " nicht versandt: " & ex.Message
            Return False
        End Try
    End Function
End Class
