''' <summary>
''' Makes Panel1 visible on the form's first activation only.
''' </summary>
Public Class MeldungForm
    Inherits System.Windows.Forms.Form
    Private Formstart As Boolean

    Private Sub MeldungForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not Formstart Then
            ' Later activations skip this block, leaving Panel1's visibility untouched.
            Formstart = True
            Panel1.Visible = True
        End If
    End Sub
End Class
