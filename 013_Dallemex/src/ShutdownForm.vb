' Counts down in Zähler once per Timer tick, shows the pending WindowsShutdown.Variante action in
' Label1, and runs ShutdownNow when a tick reads zero. VarianteWert picks the label text and the
' sleep case, while Variante supplies the Win32Shutdown flags. Closing the form, also through
' ButtonAbbrechen, disables Timer and so cancels the pending action.
Imports System.Windows.Forms

Public Class ShutdownForm

    Private Sub ShutdownForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Showing, focusing and pumping messages on each activation makes the countdown paint at
        ' once.
        Me.Show()
        Me.Focus()
        Application.DoEvents()
    End Sub

    Private Sub ShutdownForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer.Enabled = False
    End Sub

    Private Sub ShutdownForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer.Enabled = True
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Adding Restzeit seconds to this midnight base gives a time of day whose formatted parts
        ' read as hours, minutes and seconds.
        Dim Mitternacht As Date = CDate("1.1.00")
        Dim Restzeit As Integer = CInt(Zähler.Text)
        Dim Vorlage As String = ""

        Select Case CInt(Me.VarianteWert.Text)
            Case WindowsShutdown.Variante.BenutzerAbmelden : Vorlage = "Benutzer wird" & vbNewLine & "#" & vbNewLine & "abgemeldet"
            Case WindowsShutdown.Variante.Herunterfahren : Vorlage = "System wird" & vbNewLine & "#" & vbNewLine & "heruntergefahren"
            Case WindowsShutdown.Variante.NeuStarten : Vorlage = "System wird" & vbNewLine & "#" & vbNewLine & "neu gestartet"
            Case WindowsShutdown.Variante.RechnerAusschalten : Vorlage = "System wird" & vbNewLine & "#" & vbNewLine & "ausgeschalten"
            Case WindowsShutdown.Variante.Energiesparen : Vorlage = "System wird" & vbNewLine & "#" & vbNewLine & "in den Energiesparmodus versetzt"
        End Select

        'Datum errechnen
        If Restzeit >= 60 * 60 Then
            ' For example, Restzeit 3725 gives 1:02:05 here, 90 gives 1:30 in the minutes branch,
            ' 5 gives 5 in the seconds branch, and 1 or 0 give jetzt.
            Label1.Text = Replace(Vorlage, "#", "in " & Format(DateAdd(DateInterval.Second, Restzeit, Mitternacht), "H:mm:ss") & " Stunden")
        ElseIf Restzeit >= 60 Then
            Label1.Text = Replace(Vorlage, "#", "in " & Format(DateAdd(DateInterval.Second, Restzeit, Mitternacht), "m:ss") & " Minuten")
        ElseIf Restzeit >= 2 Then
            Label1.Text = Replace(Vorlage, "#", "in " & Format(DateAdd(DateInterval.Second, Restzeit, Mitternacht), "%s") & " Sekunden")
        Else
            Label1.Text = Replace(Vorlage, "#", "jetzt")
        End If

        Label1.Text = Replace(Label1.Text, "_", vbNewLine)
        ' The decrement comes after the label is written, so the tick that reads 1 shows jetzt and
        ' the next tick, which reads 0, shows jetzt again and starts the action.
        Zähler.Text = Restzeit - 1
        Application.DoEvents()

        If Restzeit = 0 Then
            Application.DoEvents()
            ' Stopping the timer first keeps a tick handled during DoEvents from calling
            ' ShutdownNow a second time.
            Me.Timer.Enabled = False
            Call ShutdownNow()
        End If
    End Sub

    Public Sub ShutdownNow()
        ' Energiesparen (99) is no Win32Shutdown flag: sleep as ShutDown.exe does; after waking the dialog is done.
        If CInt(VarianteWert.Text) = WindowsShutdown.Variante.Energiesparen Then SetSuspendState(PowerState.Suspend, CInt(Variante.Text) <> CInt(VarianteWert.Text), False) : Close() : Exit Sub
        Const vStrComputer As String = "."
        ' The moniker enables the Shutdown privilege on the local machine; Win32Shutdown is then
        ' called on each returned Win32_OperatingSystem with Variante as its flags.
        Dim objWMI As Object = GetObject("winmgmts:{impersonationLevel=impersonate,(Shutdown)}//" & vStrComputer & "/root/cimv2")
        Dim colItems As Object = objWMI.ExecQuery("SELECT * FROM Win32_OperatingSystem")
        For Each objItem In colItems
            objItem.Win32Shutdown(CInt(Variante.Text))         '1 'Herunterfahren
        Next
    End Sub

    Private Sub ButtonAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        Me.Close()
    End Sub
End Class
