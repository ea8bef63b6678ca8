Imports Dallemex.MyStrings

' What FLL shares with FileLogger (006 Deklarationen.vb, Standard.vb): its folder, its ini, the key of the stored password, the mail client.
Module Deklarationen

    Public ProgrammIni As String
    Public AppData As String = Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), False, False, False) & "FileLogger\"
    Public myGUID As String = "5c7b103a-f4d8-4904-8b12-ed22caf9d349"

    'Versendet übers Outlook oder, falls kein Outlook installiert ist, eine Eml-Datei
    Public Sub MapiMail(ByVal Betreff As String, ByVal Emailtext As String, ByVal Empfänger As String, Optional ByVal Anhänge As ArrayList = Nothing)
        Dim emailSender As New SendFileTo.MAPI()
        emailSender.AddRecipientTo(Empfänger)
        If Not IsNothing(Anhänge) Then
            For Each MyAnhang As String In Anhänge
                emailSender.AddAttachment(MyAnhang)
            Next
        End If
        emailSender.SendMailDirect(Betreff, Emailtext)
    End Sub
End Module
