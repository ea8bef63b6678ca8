''' <summary>
''' Fragt die fehlenden Zugangsdaten ab; OK übernimmt sie in Standard.FtpHost/FtpUser/FtpPasswort.
''' </summary>
Public Class FTPLogin

    ''' <summary>
    ''' Anzeige is called here as well because setting Text to the value it already holds, such as
    ''' an empty stored host, raises no TextChanged, and OK would otherwise keep its designer state.
    ''' </summary>
    Private Sub FTPLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Host.Text = Standard.FtpHost
        Benutzer.Text = Standard.FtpUser
        Passwort.Text = Standard.FtpPasswort
        Anzeige()
    End Sub

    Private Sub FTPLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Das erste leere Feld bekommt den Fokus
        If Host.Text = "" Then
            Host.Focus()
        ElseIf Benutzer.Text = "" Then
            Benutzer.Focus()
        Else
            Passwort.Focus()
        End If
    End Sub

    Private Sub Felder_TextChanged(sender As Object, e As EventArgs) Handles Host.TextChanged, Benutzer.TextChanged, Passwort.TextChanged
        Anzeige()
    End Sub

    ' OK nur mit vollständigen Zugangsdaten
    Private Sub Anzeige()
        ' Host and user are trimmed but the password is not, so a password of only spaces counts
        ' as filled while a host of only spaces does not.
        OK_Button.Enabled = Trim(Host.Text) <> "" And Trim(Benutzer.Text) <> "" And Passwort.Text <> ""
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Values are stored in the same form Anzeige checked: host and user trimmed, the password
        ' exactly as typed.
        Standard.FtpHost = Trim(Host.Text)
        Standard.FtpUser = Trim(Benutzer.Text)
        Standard.FtpPasswort = Passwort.Text
        DialogResult = DialogResult.OK
    End Sub

End Class
