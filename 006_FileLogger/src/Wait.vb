''' <summary>
''' Countdown dialog: loading it starts both timers, and each WaitTimer tick lowers the shared
''' WaitZähler. At zero it closes with OK, while Cancel closes it with Cancel, so the caller can
''' tell a timeout from an abort.
''' </summary>
Public Class Wait
    Private Sub ButtonAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        WaitTimer.Enabled = False
        Timer.Enabled = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WaitTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaitTimer.Tick
        WaitZähler = WaitZähler - 1
        Label2.Text = "noch " & WaitZähler & " Sek."
        ' Using <= means a counter that starts at zero or below closes the dialog on the first
        ' tick.
        If WaitZähler <= 0 Then
            WaitTimer.Enabled = False
            Timer.Enabled = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Wait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "noch " & WaitZähler & " Sek."
        Timer.Enabled = True
        WaitTimer.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Call Doevent(0)
    End Sub
End Class
