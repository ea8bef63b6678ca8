''' <summary>
''' Fragt die Hapak-Version ab (Ordner auf dem Server); OK übernimmt sie in Standard.HapakVersion.
''' </summary>
Public Class Hapak

    Private Sub Version_TextChanged(sender As Object, e As EventArgs) Handles Version.TextChanged
        OK_Button.Enabled = Trim(Version.Text) <> ""
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Standard.HapakVersion = Trim(Version.Text)
        DialogResult = DialogResult.OK
    End Sub

End Class
