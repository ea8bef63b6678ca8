' Runs as a tray icon whose context menu lists the saved shortcut files (*.filelogger under
' AppData\Verknüpfungen), project databases and fixed commands, and it starts FileLogger.exe for
' them on demand, on a schedule or when a drive is plugged in. ItemShow rebuilds the whole menu on
' every opening and parses each shortcut's first line with SplitteKommandos into the public cmd*
' fields, which every caller shares and each parse overwrites. Timer ticks once a minute, starts
' at most one due shortcut per tick, and writes the day of the month to the INI so that a shortcut
' runs once per day. Timer1 compares the current drives with the snapshot in Laufwerke and starts
' the cmdAutoOpen shortcut of any drive that is new. Formstart controls whether SplitteKommandos
' adds entries to cmdAutoOpen.
Option Explicit On
Imports Dallemex
Imports Dallemex.Meldung
Imports Dallemex.Ini
Imports Dallemex.MyRuntimes
Imports Dallemex.MyIO

Public Class FormSystray
    Public myGUID As String = "5c7b103a-f4d8-4904-8b12-ed22caf9d349"
    Public ProgrammIni As String = ""
    ''' <summary>
    ''' Subfolder and file names are joined straight onto AppData, so the value must end in a
    ''' separator, and the literal adds the one after FileLogger.
    ''' </summary>
    Public AppData As String = Dallemex.MyStrings.Backslash(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "FileLogger\"
    ''' <summary>
    ''' Indexed by the character code of a drive letter. Asc("Z") is 90, so the upper-case letters A
    ''' to Z (65 to 90) fit and lower-case codes would not. True means the drive was present at the
    ''' last HoleLaufwerke call.
    ''' </summary>
    Private Laufwerke(90) As Boolean

    Private Formstart As Boolean
    ''' <summary>
    ''' Holds no visible UI; its Text ("Systray", set in Load) serves as the INI section name for
    ''' every IniLese and IniSchreibe call on the timer and sync keys.
    ''' </summary>
    Private Objekt As New TextBox
    Private cmdUhrzeit As String
    Private cmdWait As Integer = 6
    ''' <summary>
    ''' Index 1 to 7 follows Weekday(..., FirstDayOfWeek.Monday), so 1 is Monday and 7 is Sunday;
    ''' index 0 stays unused.
    ''' </summary>
    Private cmdDay(7) As Boolean
    Private autopen As String = ""

    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, _
    ByVal dwExtraInfo As Integer)
#Region "Mouse_Event"
    ''' <summary>
    ''' Flag values for the dwFlags argument of the user32 mouse_event import declared above.
    ''' </summary>
    Public Enum MouseButton
        LeftDown = &H2
        LeftUp = &H4
        MiddleDown = &H20
        MiddleUp = &H40
        RightDown = &H8
        RightUp = &H10
        Move = &H1
    End Enum
#End Region
#Region "Symbol"
    Public Enum Symbol
        FileLogger
        Verknüpfung
        Uhr
        Ordner
        OrdnerUhr
        Hilfe
        Projekt
    End Enum
#End Region

    ''' <summary>
    ''' The form only carries the icon and menu, so it hides itself once shown. Setting Formstart
    ''' here, after FormSystray_Load, stops later SplitteKommandos calls from adding autostart entries.
    ''' </summary>
    Private Sub FormSystray_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Hide()
        Formstart = True
    End Sub


    Private Sub CMenü_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CMenü.ItemClicked
        ' Dispatch goes by item text, so these strings must match the texts ItemShow assigns
        ' exactly. Shortcut and project subitems never reach this point usefully because they
        ' carry their own handlers (LinkStart, projekte_Click).
        Select Case e.ClickedItem.Text
            Case "FileLogger starten..."
                FileLoggerStarten()

            Case "Verknüpfungen bearbeiten..."
                Shell(IO.Path.Combine(Application.StartupPath, "FLL.exe"))

            Case "Erweitert..."
                End

            ' The item has CheckOnClick, and its text shows the state before the click: "Timer
            ' aktivieren" means it was off, so the click stores True. The new text appears only
            ' after the menu is rebuilt on the next opening.
            Case "Timer aktivieren"
                Call IniSchreibe(Objekt.Text, "Timer", True, ProgrammIni)
                Meldung.Msg("Timer wurde aktiviert")
                Call TimerAktivieren()

            Case "Timer ist aktiv"
                Call IniSchreibe(Objekt.Text, "Timer", False, ProgrammIni)
                NotifyIcon.Text = "FileLogger (Timer nicht aktiv)"
                Timer.Enabled = False
                Meldung.Msg("Timer wurde deaktiviert")

            Case "Info..."
                Try
                    Shell("FLI.exe")
                Catch ex As Exception
                End Try

            Case "Hilfe..."
                Try
                    Call Autostart("http://www.helpsite.example/Programmfunktionen/Statusmeldungen_im_Systray.htm")
                Catch ex As Exception
                End Try

            Case "Projekte" 'nichts passiert
            Case "Beenden"
                If Meldung.Msg("Soll das Programm beendet werden?", Stil.Frage, Buttons.JaNein) = Ergebnis.Ja Then
                    NotifyIcon.Visible = False
                    End
                End If

        End Select
    End Sub

    Public Sub TimerAktivieren()
        ' 60000 ms gives one tick a minute. The tooltip adds Interval/1000 = 60 seconds to now, so
        ' at 14:05:30 it reads "nächster Timerdurchlauf 14:06:30 Uhr".
        Timer.Interval = 60000
        NotifyIcon.Text = "FileLogger (nächster Timerdurchlauf " & Format(DateAdd(DateInterval.Second, Timer.Interval / 1000, Now), "HH:mm:ss") & " Uhr)"
        Timer.Enabled = True
    End Sub

    Private Sub CMenü_ItemRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs) Handles CMenü.ItemRemoved

    End Sub


    Private Sub CMenü_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenü.Opening
        ' Formstart goes False so SplitteKommandos collects autostart drives again, and
        ' cmdAutoOpen is emptied first so it is rebuilt rather than appended to. Timer1 stays
        ' stopped meanwhile, so its tick never sees a half-built list or snapshot. HoleLaufwerke
        ' runs before the rebuild, so drives present now do not count as newly connected.
        Formstart = False
        Timer1.Enabled = False
        cmdAutoOpen = ""
        HoleLaufwerke()
        ItemShow()
        Formstart = True
        Timer1.Enabled = True
    End Sub

    Public Sub StarteProfil(ByVal Datei As String)
        ' Datei arrives as the bare shortcut name (LinkStart and Timer_Tick strip the extension)
        ' and is turned into the full path here; an empty name does nothing.
        If Datei = "" Then Exit Sub
        Datei = AppData & "Verknüpfungen\" & Datei & ".filelogger"
        If Not IO.File.Exists(Datei) Then
            Meldung.Msg("Die ausgewählte Verknüpfungen existiert nicht mehr.", Stil.Hinweis)
            Exit Sub
        End If
        GetProcess("FileLogger", True)

        Dim Commandline As String
        ' The file's content is appended after FileLogger.exe and a space as its command-line
        ' arguments.
        Commandline = FileInput(Datei)

        Try
            ' The path is relative, so it resolves against the working directory that
            ' FormSystray_Load set to the startup folder.
            If IO.File.Exists("FLS.vshost.exe") Then
                Meldung.Msg("In der Entwicklungsumgebung kann kein Profil gestartet werden.", Stil.Fehler)
                Exit Sub
            End If
            Shell(IO.Path.Combine(Application.StartupPath, "FileLogger.exe") & " " & Commandline)
        Catch ex As Exception
            Meldung.Msg(ex.Message, Stil.Warnung)
        End Try
    End Sub

    Public Sub FileLoggerStarten()
        Try
            Shell(IO.Path.Combine(Application.StartupPath, "FileLogger.exe"))
        Catch ex As Exception
            Meldung.Msg(ex.Message, Stil.Warnung)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the context menu at the pointer so that a left click on the icon also opens it.
    ''' </summary>
    Private Sub NotifyIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon.Click
        CMenü.Show(Cursor.Position)
    End Sub

    Public Sub ItemShow()
        ' The menu is rebuilt from scratch each time, so the item order below is the whole menu
        ' layout.
        CMenü.Items.Clear()

        If Not IO.Directory.Exists(AppData & "Verknüpfungen") Then IO.Directory.CreateDirectory(AppData & "Verknüpfungen")
        Dim Datei, Laufwerk As String
        Dim VerknüpfungGelistet As Boolean
        ' Day of the month only, e.g. 17. letztetag (16 here, 0 on the 1st) is the INI default, so
        ' a shortcut with no recorded sync never equals today and counts as not yet run.
        Dim datum As Integer = Format(Now, "%d")
        Dim laufwerke_vorhanden As Boolean = False
        Dim DateiItem As ToolStripMenuItem
        Dim letztetag As Integer = datum - 1
        For Each Datei In IO.Directory.GetFiles(AppData & "Verknüpfungen", "*.filelogger", IO.SearchOption.TopDirectoryOnly)
            DateiItem = New ToolStripMenuItem
            DateiItem.Text = IO.Path.GetFileNameWithoutExtension(Datei)
            ' Only the first line of each shortcut is parsed for the menu.
            FileOpen(1, Datei, OpenMode.Input)
            Dim verknüpfung2 As String = LineInput(1)
            FileClose()
            ' These fields are set by SplitteKommandos only when their key appears, so they are
            ' cleared per shortcut before parsing.
            cmdAutoStart = False
            cmdDrives = ""
            laufwerke_vorhanden = False
            SplitteKommandos(verknüpfung2, IO.Path.GetFileNameWithoutExtension(Datei))
            ' A shortcut whose database file does not exist gets no menu entry at all.
            If IO.File.Exists(cmdDatabase) Then
                ' Three display cases: a time is set and Timer runs; otherwise (the Else below)
                ' either a time is set but Timer is off, or no time is set.
                If cmdTimer <> "" And Timer.Enabled Then
                    ' Not yet synced today means today still counts as a candidate day. After a
                    ' sync, HoleNächstenSynchrontag(True) skips today.
                    If IniLese(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(Datei), letztetag, ProgrammIni) <> datum Then
                        ' cmdTimer is stored as hours and minutes joined by an underscore, e.g.
                        ' "07_30", shown as "07:30".
                        DateiItem.ToolTipText = "nächste Synchronisation " & HoleNächstenSynchrontag() & " " & Replace(cmdTimer, "_", ":") & " Uhr"
                        If cmdAutoStart Then
                            DateiItem.ToolTipText &= vbCrLf & "oder beim erneuten Verbinden des USB-Laufwerkes " & cmdAutoStartLaufwerk
                            ' ImageList index 4 marks timer plus autostart drive, 2 timer only and
                            ' 3 autostart only; 0, 1, 5 and 6 belong to the fixed items further
                            ' down.
                            DateiItem.Image = ImageList.Images(4)
                        Else
                            DateiItem.Image = ImageList.Images(2)
                        End If
                        DateiItem.BackgroundImage = Hintergrund3.BackgroundImage
                        DateiItem.ToolTipText &= vbCrLf & "(" & IniLese(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(Datei) & "_Meldung", "Profil wurde noch nie synchronisiert", ProgrammIni) & ")"
                    Else
                        DateiItem.ToolTipText = "nächste Synchronisation " & HoleNächstenSynchrontag(True) & " " & Replace(cmdTimer, "_", ":") & " Uhr"
                        If cmdAutoStart Then
                            DateiItem.ToolTipText &= vbCrLf & "oder beim erneuten Verbinden des USB-Laufwerkes " & cmdAutoStartLaufwerk
                            DateiItem.Image = ImageList.Images(4)
                        Else
                            DateiItem.Image = ImageList.Images(2)
                        End If
                        ' The _Status key is written by Timer_Tick: True when it started the
                        ' shortcut, False when the wait was exceeded or the database was missing.
                        ' The True default shows a success background when nothing is recorded.
                        If IniLese(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(Datei) & "_Status", True, ProgrammIni) Then
                            DateiItem.BackgroundImage = Hintergrund2.BackgroundImage
                        Else
                            DateiItem.BackgroundImage = Hintergrund1.BackgroundImage
                        End If
                        DateiItem.ToolTipText &= vbCrLf & "(" & IniLese(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(Datei) & "_Meldung", "Synchronisation heute durchgeführt um " & Replace(cmdTimer, "_", ":") & " Uhr", ProgrammIni) & ")"
                    End If
                Else
                    DateiItem.BackgroundImage = Hintergrund2.BackgroundImage
                    If cmdTimer <> "" Then
                        DateiItem.ToolTipText = "nächster Synchronjob wird nicht ausgeführt, Timer ist nicht aktiv"
                        If cmdAutoStart Then
                            DateiItem.Image = ImageList.Images(4)
                            DateiItem.ToolTipText &= vbCrLf & "Verknüpfung startet aber automatisch, wenn das USB-Laufwerk " & cmdAutoStartLaufwerk & " neu verbunden wird"
                        Else
                            DateiItem.Image = ImageList.Images(2)
                        End If
                        If cmdAutoStartLaufwerk <> "" And Not IO.Directory.Exists(cmdAutoStartLaufwerk) Then
                            DateiItem.BackgroundImage = Hintergrund1.BackgroundImage
                            DateiItem.ToolTipText &= vbCrLf & "Laufwerk ist aber momentan nicht angemeldet"
                        End If
                        DateiItem.ToolTipText &= vbCrLf & "(" & IniLese(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(Datei) & "_Meldung", "Profil wurde noch nie synchronisiert", ProgrammIni) & ")"
                    Else
                        If cmdAutoStart Then
                            DateiItem.ToolTipText = "Verknüpfung startet immer automatisch, wenn" & vbCrLf & "das USB-Laufwerk " & cmdAutoStartLaufwerk & " neu verbunden wird"
                            DateiItem.Image = ImageList.Images(3)
                            If cmdAutoStartLaufwerk <> "" And Not IO.Directory.Exists(cmdAutoStartLaufwerk) Then
                                DateiItem.BackgroundImage = Hintergrund4.BackgroundImage
                                DateiItem.ToolTipText &= vbCrLf & "Laufwerk ist aber momentan nicht angemeldet"
                            End If
                        Else
                            DateiItem.ToolTipText = "Klick um Verknüpfung auszuführen"
                        End If
                    End If
                End If
                ' cmdDrives lists drive letters separated by underscores, e.g. "E_F". If neither
                ' E: nor F: exists, background 4 replaces whatever was chosen above.
                If cmdDrives <> "" Then
                    For Each Laufwerk In Split(cmdDrives, "_")
                        If IO.Directory.Exists(Laufwerk & ":") Then laufwerke_vorhanden = True
                    Next
                    If Not laufwerke_vorhanden Then DateiItem.BackgroundImage = Hintergrund4.BackgroundImage
                Else
                    If cmdAutoStartLaufwerk <> "" Then
                        If Not IO.Directory.Exists(cmdAutoStartLaufwerk) Then
                            DateiItem.BackgroundImage = Hintergrund1.BackgroundImage
                        End If
                    End If
                End If

                ' Both subitems share LinkStart, which tells them apart by their Text. Each Tag
                ' holds the shortcut's full path.
                DateiItem.DropDownItems.Add("Ausführen", Nothing, AddressOf LinkStart)
                DateiItem.DropDownItems.Add("Bearbeiten", Nothing, AddressOf LinkStart)

                CMenü.Items.Add(DateiItem)
                ' Index 0 is "Ausführen" because it was added first. The tooltip moves onto that
                ' subitem and the parent's is cleared.
                DateiItem.DropDownItems(0).Tag = Datei
                DateiItem.DropDownItems(0).ToolTipText = DateiItem.ToolTipText
                DateiItem.ToolTipText = ""
                DateiItem.DropDownItems(1).Tag = Datei
                VerknüpfungGelistet = True
            End If
        Next
        ' The separator is added only when at least one shortcut made it into the menu.
        If VerknüpfungGelistet Then CMenü.Items.Add("-")
        DateiItem = New ToolStripMenuItem
        DateiItem.Text = "FileLogger starten..."
        DateiItem.Image = ImageList.Images(0)
        CMenü.Items.Add(DateiItem)
        DateiItem = New ToolStripMenuItem
        DateiItem.Text = "Projekte"
        DateiItem.Image = ImageList.Images(6)
        If IO.Directory.Exists(AppData & "profile") Then
            ' Laufwerk is reused here for each .mdb path; the file name without extension becomes
            ' the subitem text that projekte_Click turns back into a path.
            For Each Laufwerk In IO.Directory.GetFiles(AppData & "profile", "*.mdb")
                DateiItem.DropDownItems.Add(IO.Path.GetFileNameWithoutExtension(Laufwerk), Nothing, AddressOf projekte_Click)
            Next
        End If
        CMenü.Items.Add(DateiItem)
        DateiItem = New ToolStripMenuItem
        DateiItem.Text = "Verknüpfungen bearbeiten..."
        DateiItem.Image = ImageList.Images(1)
        CMenü.Items.Add(DateiItem)
        CMenü.Items.Add("-")
        DateiItem = New ToolStripMenuItem
        ' The INI key "Timer" (default False) is read again on every rebuild. When it is True,
        ' TimerAktivieren restarts the one-minute countdown each time the menu opens.
        DateiItem.Checked = IniLese(Objekt.Text, "Timer", False, ProgrammIni)
        If DateiItem.Checked Then
            DateiItem.Text = "Timer ist aktiv"
            Call TimerAktivieren()
        Else
            DateiItem.Text = "Timer aktivieren"
            NotifyIcon.Text = "FileLogger (Timer nicht aktiv)"
            Timer.Enabled = False
        End If
        DateiItem.CheckOnClick = True
        CMenü.Items.Add(DateiItem)

        CMenü.Items.Add("-")
        DateiItem = New ToolStripMenuItem
        DateiItem.Text = "Info..."
        CMenü.Items.Add(DateiItem)
        DateiItem = New ToolStripMenuItem
        DateiItem.Text = "Hilfe..."
        DateiItem.Image = ImageList.Images(5)
        CMenü.Items.Add(DateiItem)
        CMenü.Items.Add("-")
        DateiItem = New ToolStripMenuItem
        DateiItem.Text = "Beenden"
        CMenü.Items.Add(DateiItem)

    End Sub

    Private Sub projekte_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The clicked subitem arrives as sender; its Text is the database file name without .mdb.
        Dim projekt As New ToolStripMenuItem
        projekt = sender

        Dim projektpfad As String = AppData & "profile\" & projekt.Text.ToString & ".mdb"

        If Not IO.File.Exists(projektpfad) Then
            Meldung.Msg("Projekt ist nicht mehr vorhanden.", Stil.Fehler)
            Exit Sub
        End If

        ' The chosen database goes into section "Standard", key "Projektdatenbank", of the same
        ' INI before FileLogger.exe is launched without arguments.
        Call IniSchreibe("Standard", "Projektdatenbank", projektpfad, ProgrammIni)
        GetProcess("FileLogger", True)
        Try
            Shell(IO.Path.Combine(Application.StartupPath, "FileLogger.exe"))
        Catch ex As Exception
            Meldung.Msg(ex.Message, Stil.Warnung)
        End Try
    End Sub

    Private Sub LinkStart(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is typed Object, so Text and Tag are late-bound. Tag holds the full path of the
        ' shortcut file.
        If sender.text = "Ausführen" Then
            StarteProfil(IO.Path.GetFileNameWithoutExtension(sender.tag))
        Else
            ' Passes FLL.exe one quoted argument, e.g.
            ' "FileLoggerLink:C:\...\Verknüpfungen\Backup.filelogger".
            Shell(IO.Path.Combine(Application.StartupPath, "FLL.exe") & " " & Chr(34) & "FileLoggerLink:" & sender.tag & Chr(34))
        End If
    End Sub

    ''' <summary>
    ''' Uses the day flags of the most recently parsed shortcut. It checks today (unless Folgetag),
    ''' then the rest of this week in order, then the week from Monday, and returns the first
    ''' enabled day as words. Example: on Wednesday with Folgetag True and only Monday enabled,
    ''' Wednesday is skipped, Thursday to Sunday are off, and the result is "nächste Woche Montag".
    ''' With no day enabled it reaches the final Return "heute".
    ''' </summary>
    Public Function HoleNächstenSynchrontag(Optional ByVal Folgetag As Boolean = False) As String
        Select Case Weekday(Now, FirstDayOfWeek.Monday)
            Case 1
                If cmdTimerMo And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerDi Then
                    Return "morgen"
                ElseIf cmdTimerMi Then
                    Return "Mittwoch"
                ElseIf cmdTimerDo Then
                    Return "Donnerstag"
                ElseIf cmdTimerFr Then
                    Return "Freitag"
                ElseIf cmdTimerSa Then
                    Return "Samstag"
                ElseIf cmdTimerSo Then
                    Return "Sonntag"
                ElseIf cmdTimerMo And Folgetag Then
                    Return "nächste Woche Montag"
                End If
            Case 2
                If cmdTimerDi And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerMi Then
                    Return "morgen"
                ElseIf cmdTimerDo Then
                    Return "Donnerstag"
                ElseIf cmdTimerFr Then
                    Return "Freitag"
                ElseIf cmdTimerSa Then
                    Return "Samstag"
                ElseIf cmdTimerSo Then
                    Return "Sonntag"
                ElseIf cmdTimerMo Then
                    Return "nächste Woche Montag"
                ElseIf cmdTimerDi And Folgetag Then
                    Return "nächste Woche Dienstag"
                End If
            Case 3
                If cmdTimerMi And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerDo Then
                    Return "morgen"
                ElseIf cmdTimerFr Then
                    Return "Freitag"
                ElseIf cmdTimerSa Then
                    Return "Samstag"
                ElseIf cmdTimerSo Then
                    Return "Sonntag"
                ElseIf cmdTimerMo Then
                    Return "nächste Woche Montag"
                ElseIf cmdTimerDi Then
                    Return "nächste Woche Dienstag"
                ElseIf cmdTimerMi And Folgetag Then
                    Return "nächste Woche Mittwoch"
                End If
            Case 4
                If cmdTimerDo And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerFr Then
                    Return "morgen"
                ElseIf cmdTimerSa Then
                    Return "Samstag"
                ElseIf cmdTimerSo Then
                    Return "Sonntag"
                ElseIf cmdTimerMo Then
                    Return "nächste Woche Montag"
                ElseIf cmdTimerDi Then
                    Return "nächste Woche Dienstag"
                ElseIf cmdTimerMi Then
                    Return "nächste Woche Mittwoch"
                ElseIf cmdTimerDo And Folgetag Then
                    Return "nächste Woche Donnerstag"
                End If
            Case 5
                If cmdTimerFr And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerSa Then
                    Return "morgen"
                ElseIf cmdTimerSo Then
                    Return "Sonntag"
                ElseIf cmdTimerMo Then
                    Return "nächste Woche Montag"
                ElseIf cmdTimerDi Then
                    Return "nächste Woche Dienstag"
                ElseIf cmdTimerMi Then
                    Return "nächste Woche Mittwoch"
                ElseIf cmdTimerDo Then
                    Return "nächste Woche Donnerstag"
                ElseIf cmdTimerFr And Folgetag Then
                    Return "nächste Woche Freitag"
                End If
            Case 6
                If cmdTimerSa And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerSo Then
                    Return "morgen"
                ElseIf cmdTimerMo Then
                    Return "nächste Woche Montag"
                ElseIf cmdTimerDi Then
                    Return "nächste Woche Dienstag"
                ElseIf cmdTimerMi Then
                    Return "nächste Woche Mittwoch"
                ElseIf cmdTimerDo Then
                    Return "nächste Woche Donnerstag"
                ElseIf cmdTimerFr Then
                    Return "nächste Woche Freitag"
                ElseIf cmdTimerSa And Folgetag Then
                    Return "nächste Woche Samstag"
                End If
            Case 7
                If cmdTimerSo And Not Folgetag Then
                    Return "heute"
                ElseIf cmdTimerMo Then
                    Return "morgen"
                ElseIf cmdTimerDi Then
                    Return "Dienstag"
                ElseIf cmdTimerMi Then
                    Return "Mittwoch"
                ElseIf cmdTimerDo Then
                    Return "Donnerstag"
                ElseIf cmdTimerFr Then
                    Return "Freitag"
                ElseIf cmdTimerSa Then
                    Return "Samstag"
                ElseIf cmdTimerSo And Folgetag Then
                    Return "nächste Woche Sonntag"
                End If
        End Select
        Return "heute"
    End Function

    Private Sub FormSystray_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hides the icon on close so no tray icon is left behind.
        NotifyIcon.Visible = False
    End Sub

    Private Sub FormSystray_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Makes relative paths such as "FLI.exe", "flsdown" and "FLS.vshost.exe" resolve
            ' against the startup folder. ChDir("\") first moves to that drive's root, and any
            ' failure is ignored.
            ChDrive(Application.StartupPath)
            ChDir("\")
            ChDir(Application.StartupPath)
        Catch ex As Exception

        End Try
        ProgrammIni = AppData & "FileLogger.ini"
        Objekt.Text = "Systray"
        ' Single instance: if more than one "fls" process is reported, this copy ends at once.
        If GetProcess("fls", False) > 1 Then
            End
        End If

        ' Formstart is still False here, so this first ItemShow collects cmdAutoOpen. The snapshot
        ' comes before Timer1 starts, so drives already present do not trigger autostart.
        HoleLaufwerke()
        ItemShow()
        Timer1.Enabled = True
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' While FileLogger runs, the tick does nothing and Timer stays enabled, so the check
        ' repeats a minute later.
        If GetProcess("filelogger", False) > 0 Then Exit Sub
        Timer.Enabled = False
        Dim datum As Integer
        Dim verknüpfung2, verknüpfung As String
        Dim letztesync As Integer
        Dim datetime_now As DateTime = Now
        datum = Format(Now, "%d")
        Dim wochentag As Integer = Weekday(Now, FirstDayOfWeek.Monday)
        Dim zeiten(), profil As String
        zeiten = Nothing
        profil = ""
        ' Restores all days enabled and a 6-hour wait once before the loop.
        KommandosZurücksetzen()
        For Each verknüpfung In IO.Directory.GetFiles(AppData & "Verknüpfungen", "*.filelogger", IO.SearchOption.TopDirectoryOnly)
            ' The default is yesterday's day number, so a missing entry never equals today.
            letztesync = Format(Now, "%d") - 1
            letztesync = IniLese(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung), letztesync, ProgrammIni)
            If letztesync <> datum Then
                FileOpen(1, verknüpfung, OpenMode.Input)
                verknüpfung2 = LineInput(1)
                FileClose()
                SplitteKommandos(verknüpfung2, IO.Path.GetFileNameWithoutExtension(verknüpfung))
                If IO.File.Exists(cmdDatabase) Then
                    If cmdTimer <> "" Then
                        cmdUhrzeit = cmdTimer
                        cmdDay(1) = cmdTimerMo
                        cmdDay(2) = cmdTimerDi
                        cmdDay(3) = cmdTimerMi
                        cmdDay(4) = cmdTimerDo
                        cmdDay(5) = cmdTimerFr
                        cmdDay(6) = cmdTimerSa
                        cmdDay(7) = cmdTimerSo
                        cmdWait = cmdTimerWait
                        Dim datetime_start As DateTime
                        If cmdDay(wochentag) Then
                            datetime_start = Today
                            datetime_now = Now()
                            zeiten = Split(cmdUhrzeit, "_")
                            ' "07_30" splits into 7 and 30, so datetime_start becomes today at
                            ' 07:30.
                            datetime_start = DateAdd(DateInterval.Hour, CDbl(zeiten(0)), datetime_start)
                            datetime_start = DateAdd(DateInterval.Minute, CDbl(zeiten(1)), datetime_start)
                            profil = ""

                            ' The shortcut is due after its start time and less than cmdWait hours
                            ' later. Example: at 07:30 with wait 6 it runs between 07:30:01 and
                            ' 13:29:59. Before 07:30 nothing is written, so it is checked again on
                            ' the next tick. Exit For starts only the first due shortcut per tick;
                            ' the others follow on later ticks once this one's day is recorded.
                            If DateDiff(DateInterval.Second, datetime_start, datetime_now) > 0 And DateDiff(DateInterval.Second, datetime_start, datetime_now) < cmdWait * 3600 Then
                                profil = IO.Path.GetFileNameWithoutExtension(verknüpfung)
                                Exit For
                            ElseIf DateDiff(DateInterval.Second, datetime_start, datetime_now) > 0 Then
                                ' The window is over: today is marked as done with a failure
                                ' status, so it is not tried again until the day number changes.
                                IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung), datum, ProgrammIni)
                                IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung) & "_Meldung", "letzte Synchronisation nicht durchgeführt, weil Wartezeit überschritten", ProgrammIni)
                                IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung) & "_Status", False, ProgrammIni)
                            End If
                        End If
                    End If
                Else
                    ' A missing database also marks today as done, with a failure status and
                    ' message.
                    IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung), datum, ProgrammIni)
                    IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung) & "_Meldung", "Fehler: Datenbank nicht gefunden, Synchronisation nicht durchgefunt", ProgrammIni)
                    IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & IO.Path.GetFileNameWithoutExtension(verknüpfung) & "_Status", False, ProgrammIni)
                End If
            End If
        Next
        If profil <> "" Then
            StarteProfil(profil)
            ' The day is recorded after StarteProfil returns, even if it only showed a message.
            IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & profil, datum, ProgrammIni)
            IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & profil & "_Meldung", "letzte Synchronisation gestartet " & Format(Now, "dddd dd. MMM yyyy HH:mm:ss") & " Uhr", ProgrammIni)
            IniSchreibe(Objekt.Text, "LetzteSynchronisation_" & profil & "_Status", True, ProgrammIni)
        End If
        ' Restarts the one-minute timer that was disabled at the start of the tick.
        Call TimerAktivieren()
    End Sub


    ''' <summary>
    ''' Parses arguments of the form "/key:value". The leading space lets the first one split on "
    ''' /" as well: " /db:C:\x.mdb /timer:07_30" gives "", "db:C:\x.mdb" and "timer:07_30". Keys
    ''' match without regard to case, and the text after the colon is kept as it is.
    ''' </summary>
    Public Sub SplitteKommandos(ByVal Kommandos As String, ByVal Profil As String)
        cmdTimer = ""
        cmdAutoStartLaufwerk = ""
        Kommandos = " " & Kommandos
        Dim bereiche() As String = Split(Kommandos, " /")
        Dim bereich As String
        For Each bereich In bereiche
            If LCase(bereich).StartsWith("db:") Then
                cmdDatabase = bereich.Substring(3)
                ' A missing database is shown; the callers then skip this shortcut.
                If Not IO.File.Exists(cmdDatabase) Then
                    Meldung.Msg("Das Profil kann nicht bearbeitet werden, folgende Dateien konnte nicht gefunden werden:##" & bereich.Substring(3) & "##oder##" & cmdDatabase)
                End If
            End If
            If LCase(bereich).StartsWith("drives:") Then cmdDrives = bereich.Substring(7)
            If LCase(bereich).StartsWith("timer:") Then cmdTimer = bereich.Substring(6)
            If LCase(bereich).StartsWith("timermo:") Then cmdTimerMo = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timerdi:") Then cmdTimerDi = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timermi:") Then cmdTimerMi = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timerdo:") Then cmdTimerDo = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timerfr:") Then cmdTimerFr = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timersa:") Then cmdTimerSa = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timerso:") Then cmdTimerSo = CBool(bereich.Substring(8))
            If LCase(bereich).StartsWith("timerwait:") Then cmdTimerWait = CLng(bereich.Substring(10))
            If LCase(bereich).StartsWith("autoopen:") Then
                cmdAutoStart = True
                ' Autostart drives are collected only while Formstart is False, which is during
                ' FormSystray_Load and menu opening. Timer_Tick calls this with Formstart True, so
                ' cmdAutoOpen does not gain duplicates every minute.
                If Not Formstart Then
                    If cmdAutoOpen <> "" Then cmdAutoOpen &= "|"
                    ' For "/autoopen:E:" from shortcut "Backup" this adds "E:\Backup". Timer1_Tick
                    ' matches the first two characters against the drive and takes the shortcut
                    ' name from index 3, so the value is expected to be a letter and a colon.
                    cmdAutoOpen &= Trim(bereich.Substring(9) & "\" & Profil)
                    cmdAutoStartLaufwerk = bereich.Substring(9)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resets the per-shortcut defaults: every day enabled, a 6-hour wait, no database and no time.
    ''' Drive and autostart lists stay as they are.
    ''' </summary>
    Public Sub KommandosZurücksetzen()
        cmdDatabase = ""
        cmdTimer = ""
        cmdTimerMo = True
        cmdTimerDi = True
        cmdTimerMi = True
        cmdTimerDo = True
        cmdTimerFr = True
        cmdTimerSa = True
        cmdTimerSo = True
        cmdTimerWait = 6
        cmdAutoStart = False
    End Sub
    ''' <summary>
    ''' Parse results shared by all callers; each SplitteKommandos call overwrites them, so they
    ''' describe the shortcut parsed last.
    ''' </summary>
    Public cmdDatabase As String
    Public cmdTimer As String = ""
    Public cmdTimerMo As Boolean = True
    Public cmdTimerDi As Boolean = True
    Public cmdTimerMi As Boolean = True
    Public cmdTimerDo As Boolean = True
    Public cmdTimerFr As Boolean = True
    Public cmdTimerSa As Boolean = True
    Public cmdTimerSo As Boolean = True
    Public cmdTimerWait As Long = 6
    ''' <summary>
    ''' Collects entries from all shortcuts, separated by "|", e.g. "E:\Backup|F:\Foto".
    ''' </summary>
    Public cmdAutoOpen As String = ""
    Public cmdAutoStart As Boolean = False
    Public cmdDrives As String = CStr(False)
    Public cmdAutoStartLaufwerk As String = ""
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The file "flsdown" in the working folder is a signal to quit. It is deleted first so the
        ' next start is not stopped by it too.
        If IO.File.Exists("flsdown") Then
            IO.File.Delete("flsdown")
            NotifyIcon.Visible = False
            End
        End If
        If GetProcess("filelogger", False) > 0 Then Exit Sub
        Timer1.Enabled = False
        If cmdAutoOpen <> "" Then
            Dim laufwerk() As String
            Dim lw As String
            Dim Auto_Profil As String
            For Each lw In Laufwerksliste()
                ' Only drives absent from the last snapshot count, and InStr gives a nonzero
                ' position when some cmdAutoOpen entry mentions, for example, "e:".
                If Not Laufwerke(Asc(lw.Substring(0, 1))) Then
                    If InStr(LCase(cmdAutoOpen), LCase(lw.Substring(0, 2))) Then

                        laufwerk = Split(Me.cmdAutoOpen, "|")
                        For Each Auto_Profil In laufwerk
                            If LCase(Auto_Profil.Substring(0, 2)) = LCase(lw.Substring(0, 2)) Then
                                ' A nonzero process count converts to True, so a FileLogger
                                ' started for an earlier drive in this tick blocks further starts.
                                If GetProcess("filelogger", False) Then Exit For
                                StarteProfil(Auto_Profil.Substring(3))
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If
        ' The new snapshot means a drive triggers only once, until it is removed and connected
        ' again.
        HoleLaufwerke()
        Timer1.Enabled = True
    End Sub
    Public Sub HoleLaufwerke()
        ' Clears all of A to Z first so that removed drives read False.
        For i As Integer = Asc("A") To Asc("Z")
            Laufwerke(i) = False
        Next
        Dim lw As String
        For Each lw In Laufwerksliste()
            Laufwerke(Asc(lw.Substring(0, 1))) = True
        Next
    End Sub

    ''' <summary>
    ''' The drives as GetLogicalDrives gives them on Windows ("E:\"). Linux has no drive letters: there a
    ''' mounted folder named by one letter (/media/E, /mnt/e) stands for that drive.
    ''' </summary>
    Private Function Laufwerksliste() As String()
        If IO.Path.DirectorySeparatorChar = "\"c Then Return System.Environment.GetLogicalDrives
        ' On Linux a mount point such as "/media/e" has the name "e", which matches the
        ' single-letter pattern and becomes "E:\"; longer names such as "home" are dropped.
        Return (From Ordner In System.Environment.GetLogicalDrives Let Name = IO.Path.GetFileName(Ordner) Where Name Like "[A-Za-z]" Select UCase(Name) & ":\").ToArray
    End Function
End Class
