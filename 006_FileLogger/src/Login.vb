''' <summary>
''' Asks for the FTP access data the profile does not hold. The callers fill FtpHost, FtpUser and
''' FtpPasswort; OK hands them back in myFtpHost, myFtpUser and myFtpPasswort.
''' </summary>
Public Class Login
    Inherits Form
    Friend WithEvents FtpHost As New TextBox
    Friend WithEvents FtpUser As New TextBox
    Friend WithEvents FtpPasswort As New TextBox
    Friend WithEvents ButtonOk As New Button
    Friend WithEvents ButtonAbbrechen As New Button

    Public Sub New()
        Text = "FTP-Anmeldung"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(340, 140)
        Dim Zeile As Integer = 12
        ' Each label and text box pair forms one row, 30 pixels below the last (rows at 12, 42 and
        ' 72), with the label 3 pixels lower to line up with the box text.
        For Each Feld As Object() In New Object() {New Object() {"Server:", FtpHost}, New Object() {"Benutzer:", FtpUser}, New Object() {"Passwort:", FtpPasswort}}
            Dim Beschriftung As New Label
            Beschriftung.Text = Feld(0)
            Beschriftung.SetBounds(12, Zeile + 3, 80, 20)
            CType(Feld(1), TextBox).SetBounds(95, Zeile, 230, 22)
            Controls.Add(Beschriftung) : Controls.Add(Feld(1))
            Zeile += 30
        Next
        FtpPasswort.PasswordChar = "*"c
        ButtonOk.SetBounds(160, 104, 80, 26) : ButtonOk.Text = "OK"
        ButtonAbbrechen.SetBounds(246, 104, 80, 26) : ButtonAbbrechen.Text = "Abbrechen"
        ' The Click handler runs before the dialog closes, so the values are handed back before
        ' ShowDialog returns OK; Abbrechen leaves myFtpHost, myFtpUser and myFtpPasswort
        ' unchanged.
        ButtonOk.DialogResult = DialogResult.OK
        ButtonAbbrechen.DialogResult = DialogResult.Cancel
        AcceptButton = ButtonOk : CancelButton = ButtonAbbrechen
        Controls.AddRange(New Control() {ButtonOk, ButtonAbbrechen})
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOk.Click
        ' Nothing is trimmed or checked here, and OK is never disabled, so empty fields come back
        ' as empty strings.
        myFtpHost = FtpHost.Text
        myFtpUser = FtpUser.Text
        myFtpPasswort = FtpPasswort.Text
    End Sub
End Class
