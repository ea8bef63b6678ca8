''' <summary>
''' Dialog form that only closes itself when its OK button is clicked; its Load handler does no
''' work.
''' </summary>
Public NotInheritable Class AboutBoxForm

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub AboutBoxForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
