''' <summary>
''' Keeps a status dialog open against user close requests, while ButtonAbbrechen only sets
''' Status.StatusAbbruch for other code to act on.
''' </summary>
Public Class StatusForm
    Private Formstart As Boolean

    Private Sub StatusForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Formstart = False Then
            Application.DoEvents()
            ' Pending messages are processed before TopMost is cleared, so the form is drawn on
            ' top before it can fall behind other windows.
            Me.TopMost = False
        End If
    End Sub

    Private Sub StatusForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' User close requests are cancelled, so Escape and Abbrechen never close this dialog.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub

#Region "Des Buttons"
    Private Sub ButtonAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        Status.StatusAbbruch = True
    End Sub
#End Region
End Class
