' Counts down to a logoff, shutdown, restart, power-off or standby and shows the remaining time in
' the form and in a tray icon. The action comes from the command line or from the executable's own
' name. Load turns the request into the shared ShutDownAktion and ShutDownTimer, then starts
' HauptTimer. Each tick of HauptTimer updates the text, lowers the counter and calls ShutdownNow
' once it reaches zero. For mode 98, ProzesseAktiv can hold the countdown while listed processes
' run, and ProzessTimer checks again until they end. The menu, tray and settings handlers pause
' HauptTimer while they change state or ask the user, then re-enable or restore it.
Imports System.IO
Imports Dallemex
Public Class ShutDown
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' End stops the process without the normal closing path, so the tray icon is hidden first
        ' to keep it from staying in the notification area.
        NotifyIcon.Visible = False
        End
    End Sub

    Private Sub ShutDown_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        NotifyIcon.Visible = False
    End Sub

    Private Sub ShutDown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim AppName As String
        Dim Befehle() As String
        Dim AppExtension As String
        Dim onlyfilename As String
        Dim Start As String
        Dim IsSchlafen As Boolean

        AppName = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
        AppExtension = LCase(System.IO.Path.GetExtension(Application.ExecutablePath))         'In Kleinschrift .Filename Extension
        onlyfilename = LCase(System.IO.Path.GetFileName(Application.ExecutablePath))      'In Kleinschrift only filename

        ' Started under this name, the program ignores the command line below and always runs as a
        ' 600-second standby countdown.
        IsSchlafen = onlyfilename = "schlafen.exe"

        ' The settings file is kept per user, in a ShutDown subfolder of the roaming application
        ' data.
        Dallemex.Ini.ProgrammIniDatei = MyStrings.Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "ShutDown\ShutDown.ini"

        ' This keeps copies of the running executable in the current folder. A copy is replaced
        ' when its file time differs from the executable's. Any copy or delete error is swallowed,
        ' so startup goes on without the copy.
        Try
            If IO.File.Exists("Energiesparen.scr") AndAlso FileDateTime(AppName & ".exe") <> FileDateTime("Energiesparen.scr") Then 'Alte Datei löschen
                IO.File.Delete("Energiesparen.scr")
            End If
            If Not IO.File.Exists(AppName & ".scr") Then
                'Kopie im aktuellen Ordner anlegen
                IO.File.Copy(AppName + ".exe", "Energiesparen.scr")
            End If
        Catch ex As Exception
        End Try
        Try
            If IO.File.Exists("Schlafen.exe") AndAlso FileDateTime(AppName & ".exe") <> FileDateTime("Schlafen.exe") Then 'Alte Datei löschen
                IO.File.Delete("Schlafen.exe")
            End If
            If Not IO.File.Exists("Schlafen.exe") Then
                'Kopie im aktuellen Ordner anlegen
                IO.File.Copy(AppName + ".exe", "Schlafen.exe")
            End If
        Catch ex As Exception
        End Try

        Start = ""
        Start = Command()
        ' In the debug folder, a 33-second standby test replaces the command line.
        If MyRuntimes.IstDebugOrdner Then Start = """schlafen:33"""
        If IsSchlafen Then
            NotifyIcon.Visible = False
            Start = """schlafen:600"""
        End If

        ' The command is normalised before splitting, so "Neustarten: 120" becomes neustarten:120,
        ' which gives action 2 with 120 seconds.
        Start = Replace(LCase(Start), " ", "")
        Start = Replace(LCase(Start), """", "")

        Befehle = Split(Start, ":")

        ' An unknown or empty first part falls back to shutdown (1). Two names can select a
        ' standby: energiesparen gives 99 and schlafen gives 98.
        Select Case LCase(Befehle(0))
            Case "abmelden" : ShutDownAktion = 0&
                ShutDownAktionText = "Abmelden"
            Case "herunterfahren" : ShutDownAktion = 1&
                ShutDownAktionText = "Herunterfahren"
            Case "neustarten" : ShutDownAktion = 2&
                ShutDownAktionText = "Neustart"
            Case "ausschalten" : ShutDownAktion = 8&
                ShutDownAktionText = "Ausschalten"
            Case "energiesparen" : ShutDownAktion = 99&
                ShutDownAktionText = "Energiesparen"
            Case "schlafen" : ShutDownAktion = 98&
                ShutDownAktionText = "Energiesparen"
            Case Else : ShutDownAktion = 1&
                ShutDownAktionText = "Herunterfahren"
        End Select

        ' The parsed action is kept so the settings dialog can restore it later, even after the
        ' weekday rule or a menu choice has changed ShutDownAktion.
        ShutDownAktionBeiStart = ShutDownAktion

        ' With no ":" in the command, Befehle(1) does not exist and the exception path sets the
        ' default of 30 seconds. A non-numeric second part also gives 30.
        Try
            If IsNumeric(Befehle(1)) And Befehle(1) <> "" Then
                ShutDownTimer = CLng(Befehle(1))
            Else
                ShutDownTimer = 30&
            End If
        Catch ex As Exception
            ShutDownTimer = 30&
        End Try

        ' As a .scr file, the command line is overridden with a 30-second mode 99 and no context
        ' menu. ProzesseAktiv only checks processes in mode 98, so here it returns False and
        ' clears the Sleeper image.
        If AppExtension = ".scr" Then
            NotifyIcon.Visible = False
            ShutDownAktion = 99
            Meldung.ContextMenuStrip = Nothing
            ShutDownTimer = 30
            ProzesseAktiv()
        End If

        If AppExtension = ".exe" Then
            LabelEinstellungen.Visible = ShutDownAktion = 99 Or ShutDownAktion = 98
            ' The ini key is the current abbreviated weekday name. When it is set for today,
            ' standby 99 becomes a shutdown.
            If ShutDownAktion = 99 AndAlso Ini.IniLese("Ausschalten", Format(Now(), "ddd"), False) Then ShutDownAktion = 1
        End If

        HauptTimer.Enabled = True

    End Sub

    Public Function ProzesseAktiv() As Boolean
        'prüft ob energgiesparen ausgeschalten aufgrund aktiver Prozesse
        Dim Prozess As String
        Dim i As Integer
        Dim Prozesse() As String
        Dim Status As Boolean = False
        ' Processes are only checked during the last 30 seconds of a mode 98 countdown. The list
        ' is semicolon-separated, and the first running entry stops the loop.
        If ShutDownTimer <= 30 And ShutDownAktion = 98 Then

            Prozesse = Split(Ini.IniLese("ShutDown", "Prozesse"), ";")
            For i = 0 To Prozesse.Length - 1
                Prozess = Prozesse(i)
                If MyRuntimes.GetProcess(Prozess, False) > 0 Then
                    Meldung.Text = "Kein Energiesparmodus möglich, " & Prozess & " ist aktiv"
                    ' Resetting to 30 makes the countdown restart in full once the blocking
                    ' process has ended, instead of firing right away.
                    ShutDownTimer = 30
                    Status = True
                    ProzessTimer.Enabled = True
                    Exit For
                End If
            Next

        End If
        If Status Then
            Sleeper.BackgroundImage = My.Resources.Energiesparen
            Sleeper.Label1.Text = ""
        Else
            Sleeper.BackgroundImage = Nothing

        End If

        ' ProzessTimer runs exactly as long as a blocking process was found; its tick calls this
        ' function again.
        ProzessTimer.Enabled = Status

        Return Status
    End Function

    Private Sub HauptTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HauptTimer.Tick
        Dim Vorlage As String
        Dim nulltime As Date

        ' The first tick uses the designer interval and each later tick one second. The timer
        ' stays off while the tick runs and is only re-enabled below when the countdown should go
        ' on.
        HauptTimer.Enabled = False
        HauptTimer.Interval = 1000

        ' The seconds are added to this base date only so they can be formatted as a clock time.
        nulltime = CDate("1.1.00")

        Vorlage = ""
        Select Case CInt(ShutDownAktion)
            Case 0 : Vorlage = "Benutzer wird " & vbCrLf & "#" & vbCrLf & " abgemeldet"
            Case 1
                Vorlage = "System wird " & vbCrLf & "#" & vbCrLf & " heruntergefahren"
                ShutDownAktionText = "Herunterfahren"
            Case 2
                Vorlage = "System wird " & vbCrLf & "#" & vbCrLf & " neu gestartet"
                ShutDownAktionText = "Neustart"
            Case 8
                Vorlage = "System wird " & vbCrLf & "#" & vbCrLf & " ausgeschalten"
                ShutDownAktionText = "Ausschalten"
            Case 99
                Vorlage = "Energiesparmodus wird " & vbCrLf & "#" & vbCrLf & " aktiviert"
                ShutDownAktionText = "Energiesparmodus"
            Case 98
                Vorlage = "Energiesparmodus wird " & vbCrLf & "#" & vbCrLf & " aktiviert"
                ShutDownAktionText = "Schlafen"
                Sleeper.Show()
        End Select

        ' For example, 3725 s shows "1:02:05 Stunden", 125 s "2:05 Minuten" and 45 s "45
        ' Sekunden". 1 or 0 shows "jetzt".
        If ShutDownTimer >= 60 * 60 Then
            Meldung.Text = Replace(Vorlage, "#", "in " & Format(DateAdd(DateInterval.Second, ShutDownTimer, nulltime), "H:mm:ss") & " Stunden")
        ElseIf ShutDownTimer >= 60 Then
            Meldung.Text = Replace(Vorlage, "#", "in " & Format(DateAdd(DateInterval.Second, ShutDownTimer, nulltime), "m:ss") & " Minuten")
        ElseIf ShutDownTimer >= 2 Then
            Meldung.Text = Replace(Vorlage, "#", "in " & Format(DateAdd(DateInterval.Second, ShutDownTimer, nulltime), "%s") & " Sekunden")
        Else
            Meldung.Text = Replace(Vorlage, "#", "jetzt")
        End If

        ' Underscores in the text become line breaks for the form. The tray tooltip gets the same
        ' text without them.
        Meldung.Text = Replace(Meldung.Text, "_", vbCrLf)
        NotifyIcon.Text = MyStrings.ReplaceAll(Meldung.Text, vbCrLf, "")

        Sleeper.Label1.Text = ShutDownTimer
        If CInt(ShutDownAktion) = 98 Then
            ' In mode 98 a running listed process halts the countdown. The form only shows during
            ' the last 30 seconds of an active countdown.
            HauptTimer.Enabled = Not ProzesseAktiv()
            Me.Visible = HauptTimer.Enabled And ShutDownTimer <= 30
        Else
            HauptTimer.Enabled = True
        End If

        If Not HauptTimer.Enabled Then Exit Sub

        ShutDownTimer = ShutDownTimer - 1

        Application.DoEvents()
        ' Reaching zero turns the timer off before the action, so a later tick cannot start it a
        ' second time.
        If ShutDownTimer <= 0 Then
            HauptTimer.Enabled = False
            Application.DoEvents()
            ShutdownNow()
        End If

    End Sub

    Public Sub ShutdownNow()
        Dim objWMIService As Object
        Dim colOperatingSystems As Object
        Dim objOperatingSystem As Object
        Dim flags As Byte = 4
        Dim Prozess As String
        Dim i As Integer
        Dim Prozesse() As String

        ' Both standby modes send the machine to standby and then end the program. Mode 99 first
        ' closes every process named under ProzesseBeenden, and empty entries in that list are
        ' skipped.
        If CInt(ShutDownAktion) = 98 Then
            HauptTimer.Enabled = False
            Application.DoEvents()
            SetSuspendState(PowerState.Suspend, True, False)
            End

        ElseIf CInt(ShutDownAktion) = 99 Then
            Prozesse = Split(Ini.IniLese("ShutDown", "ProzesseBeenden"), ";")
            For i = 0 To Prozesse.Length - 1
                Prozess = Prozesse(i)
                If Prozess <> "" Then
                    MyRuntimes.GetProcess(Prozess, True, False)
                End If
            Next

            Application.DoEvents()
            SetSuspendState(PowerState.Suspend, True, False)
            NotifyIcon.Visible = False
            End
        Else
            ' The other actions go to every Win32_OperatingSystem instance through WMI with the
            ' Shutdown privilege. The action code plus flags is passed, so a restart (2) sends 6.
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate,(Shutdown)}//./root/cimv2")
            colOperatingSystems = objWMIService.ExecQuery("SELECT * FROM Win32_OperatingSystem")
            'objWMIService  = Computer. Win32_OperatingSystem = Klasse(Das Betriebssystem, Prozess )
            'colOperatingSystems = Eigenschaften di ses Objektes

            'Zugriff auf die Einzelelemente
            For Each objOperatingSystem In colOperatingSystems
                objOperatingSystem.Win32Shutdown(CInt(ShutDownAktion) + flags)
            Next
        End If
    End Sub

    Private Sub ContextMenue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMAbmelden.Click, CMEnergiesparen.Click, CMHerunterfahren.Click, CMNeustart.Click
        HauptTimer.Enabled = False
        ' The menu item's Tag holds the action code, which is read late-bound. Whatever was
        ' running, the chosen action then counts down from 10 seconds.
        ShutDownAktion = sender.tag
        ShutDownTimer = 10
        HauptTimer.Enabled = True

    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        NotifyIcon.Visible = False
        End
    End Sub

    Private Sub LabelEinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelEinstellungen.Click
        Dim Dialog As Einstellungen
        HauptTimer.Enabled = False

        Dialog = New Einstellungen()
        Dialog.ShowDialog()
        ' After the dialog the weekday rule is read again, for mode 99 as at load. Otherwise the
        ' starting action returns with a fresh 30 s.
        If ShutDownAktionBeiStart = 99 AndAlso Ini.IniLese("Ausschalten", Format(Now(), "ddd"), False) Then
            ShutDownAktion = 1
        Else
            ShutDownAktion = ShutDownAktionBeiStart
            ShutDownTimer = 30
        End If

        HauptTimer.Enabled = True
    End Sub

    Private Sub ProzessTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProzessTimer.Tick
        ProzessTimer.Enabled = False
        HauptTimer.Enabled = False

        ProzessTimer.Interval = 5000

        HauptTimer.Enabled = Not ProzesseAktiv()
        Me.Visible = HauptTimer.Enabled And ShutDownTimer <= 30
    End Sub

    Private Sub NotifyIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon.Click
        ' Both timer states are saved so that declining the question resumes exactly what was
        ' running before.
        Dim HauptTimerAktiv As Boolean = HauptTimer.Enabled
        Dim ProzessTimerAktiv As Boolean = ProzessTimer.Enabled
        HauptTimer.Enabled = False
        ProzessTimer.Enabled = False

        If Dallemex.Meldung.Msg("Warten auf " & ShutDownAktionText & " abbrechen?", Dallemex.Meldung.Stil.Frage) = Dallemex.Meldung.Ergebnis.Ja Then
            NotifyIcon.Visible = False
            End

        End If

        HauptTimer.Enabled = HauptTimerAktiv
        ProzessTimer.Enabled = ProzessTimerAktiv
    End Sub

    ''' <summary>
    ''' Clicks on the message text are received here but change nothing.
    ''' </summary>
    Private Sub Meldung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Meldung.Click
    End Sub

End Class
