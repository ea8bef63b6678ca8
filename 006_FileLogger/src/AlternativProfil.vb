''' <summary>
''' Asked before a run started with /profilalternativ: which of the two profiles runs, the one of
''' /profil or the alternative. OK keeps the choice in cmdProfil, Abbrechen stops the run.
''' </summary>
Public Class AlternativProfil
    Inherits Form
    Friend WithEvents ProfilStandard As New RadioButton
    Friend WithEvents ProfilAlternativ As New RadioButton
    Friend WithEvents ButtonOk As New Button
    Friend WithEvents ButtonAbbrechen As New Button

    Public Sub New()
        Text = "Profil auswählen"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(360, 130)
        ProfilStandard.SetBounds(15, 15, 330, 22)
        ProfilAlternativ.SetBounds(15, 45, 330, 22)
        ButtonOk.SetBounds(180, 90, 80, 26) : ButtonOk.Text = "OK"
        ButtonAbbrechen.SetBounds(268, 90, 80, 26) : ButtonAbbrechen.Text = "Abbrechen"
        ' Both buttons carry a DialogResult, so a click closes the dialog; ButtonOk_Click runs
        ' before ShowDialog returns, so cmdProfil is already set when the caller checks for OK.
        ButtonOk.DialogResult = DialogResult.OK
        ButtonAbbrechen.DialogResult = DialogResult.Cancel
        AcceptButton = ButtonOk : CancelButton = ButtonAbbrechen
        Controls.AddRange(New Control() {ProfilStandard, ProfilAlternativ, ButtonOk, ButtonAbbrechen})
    End Sub

    Private Sub AlternativProfil_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ProfilStandard.Text = Profilname(cmdProfil)
        ProfilAlternativ.Text = Profilname(cmdProfilAlternativ)
        ' The standard profile is preselected, so OK without a change leaves cmdProfil as it was.
        ProfilStandard.Checked = True
    End Sub

    Private Function Profilname(ByVal ProfilId As Long) As String
        ' The fallback stays when no row matches, e.g. "Profil 7" for id 7.
        Profilname = "Profil " & ProfilId
        ' The connection opened here is closed by DBC after the reader, which must be closed
        ' first.
        Database.Datenbank.DBO("")
        Dim Befehl As New Jet.OleDb.OleDbCommand("select profil from profile where profil_id = ?", Database.Datenbank.Db)
        Befehl.Parameters.Add("profil_id", Jet.OleDb.OleDbType.Integer).Value = ProfilId
        Dim Leser As Jet.OleDb.OleDbDataReader = Befehl.ExecuteReader()
        If Leser.Read() Then Profilname = Leser("profil")
        Leser.Close()
        Database.Datenbank.DBC()
    End Function

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOk.Click
        ' Only the alternative choice writes cmdProfil; Abbrechen skips this handler and leaves it
        ' untouched.
        If ProfilAlternativ.Checked Then cmdProfil = cmdProfilAlternativ
    End Sub
End Class
