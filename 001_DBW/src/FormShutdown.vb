''' <summary>
''' Progress form whose Label Main fills while a backup is restored.
''' </summary>
Public Class FormShutdown

    Private Sub FormShutdown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

End Class
