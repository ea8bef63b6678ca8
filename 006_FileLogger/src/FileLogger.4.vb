' Startup and shutdown of the main FileLogger form. On load it resets the stored abort flag, shows
' the about box, moves component files into the program folder and copies old data folders into
' AppData, and ends the process when GetProcess reports more than one "filelogger". It then writes
' missing default settings, reads the command line and stored settings, and runs any profile
' requested at start. On closing it saves the window layout to the ini file, deletes the AppData
' Temp folder and may launch dbk.exe on the database.
Imports System.IO
Imports Dallemex
Imports Database

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

    Private Sub FileLogger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stores False under the Abbruch registry value on every start.
        SaveSetting(ProjektName, "Default", "Abbruch", CStr(False))
        AboutBoxForm.Show()
        Doevent(0)
        Formstart = False
        Arbeitsverzeichnis = Backslash(Path.GetDirectoryName(Application.ExecutablePath), False, False, False)
        VerteileKomponenten()
        GeheZuArbeitsverzeichnis("")
        PrüfeProgrammVerzeichniss()
        ' ProgrammIni is set here, so only the calls after this line read and write the AppData
        ' ini file.
        ProgrammIni = AppData & "FileLogger.ini"
        PrüfeLokalesLiveUpdate()
        ToolStripStatusLabel2.Text = User("FileLogger", myGUID)
        ' The instance check comes after the folder and update steps, so a second instance still
        ' runs those before it ends.
        If GetProcess("filelogger", False, True) > 1 Then End
        If Not Directory.Exists(AppData & "\Temp") Then Directory.CreateDirectory(AppData & "\Temp")
        PrüfeIniPath()
        PrüfeSystray(False)
        SetzeProgrammGrundeinstellungen()
        HoleKommandozeile("", "")
        HoleGrundeinstellungen()
        LadeletztesLog()
    End Sub
    ''' <summary>
    ''' Moves every file from the Komponenten subfolder up into the working folder, then deletes the
    ''' subfolder.
    ''' </summary>
    Sub VerteileKomponenten()
        If Directory.Exists(Arbeitsverzeichnis & "\Komponenten") Then
            For Each Datei As String In Directory.GetFiles(Arbeitsverzeichnis & "\Komponenten", "*.*")
                FileMove(Datei, Arbeitsverzeichnis & Path.GetFileName(Datei))
            Next
            DirectoryDelete(Arbeitsverzeichnis & "\Komponenten", True, False, "")
        End If

    End Sub
    Sub PrüfeProgrammVerzeichniss()
        Dim Datei As String
        ' Errors are skipped from here on, so a missing source folder does not stop the remaining
        ' migrations.
        On Error Resume Next
        ' Runs only for an administrator when a FileLogger.ini lies beside the executable. Files
        ' in a folder are moved only when its AppData target does not exist yet, so each folder is
        ' migrated at most once.
        If IsUserAdmin() And File.Exists(Arbeitsverzeichnis & "FileLogger.ini") Then
            If Not Directory.Exists(AppData & "Verknüpfungen") Then
                Directory.CreateDirectory(AppData & "Verknüpfungen")
                For Each Datei In Directory.GetFiles(Arbeitsverzeichnis & "Verknüpfungen")
                    Rename(Datei, AppData & "Verknüpfungen\" & Path.GetFileName(Datei))
                Next
            End If

            If Not Directory.Exists(AppData & "profile") Then
                Directory.CreateDirectory(AppData & "profile")
                For Each Datei In Directory.GetFiles(Arbeitsverzeichnis & "profile")
                    Rename(Datei, AppData & "profile\" & Path.GetFileName(Datei))
                Next
            End If

            If Not Directory.Exists(AppData & "Logfiles") Then
                Directory.CreateDirectory(AppData & "Logfiles")
                For Each Datei In Directory.GetFiles(Arbeitsverzeichnis & "Logfiles")
                    Rename(Datei, AppData & "Logfiles\" & Path.GetFileName(Datei))
                Next
            End If
        End If
    End Sub

    Sub CheckAutostart()
        DBO("")
        ' A count of zero means the command-line profile is missing, so autostart is reset. DBC
        ' runs in both cases.
        Sql("select count(*) as anzahl from profile where profil_id  =" & cmdProfil)
        DSO("", True)
        Ds.Read()
        If Ds.Item("anzahl") = 0 Then
            Msg("Die automatische Synchronsisation kann nicht gestartet werden, das verknüpfte Profil existiert nicht in dieser Projektdatenbank.", Meldung.Stil.Warnung, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Profil nicht gefunden", "", False, "", False)
            SetzeAutostartZurück()
        End If
        DBC()
    End Sub
    Private Sub FileLogger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LetzteDatenbankMerken()
        PositionSpeichern(Me, "")
        ' The section name is Me.Text, which includes the project name. With the database Bau.mdb,
        ' widths go under "FileLogger - Projekt: Bau", so each project keeps its own layout.
        IniSchreibe(Me.Text, "TabProfile.Width", TabProfile.Width, ProgrammIni)
        IniSchreibe(Me.Text, "Listview.Columns(0).Width", ListView.Columns.Item(0).Width, ProgrammIni)
        IniSchreibe(Me.Text, "Listview.Columns(1).Width", ListView.Columns.Item(1).Width, ProgrammIni)
        IniSchreibe(Me.Text, "Listview.Columns(4).Width", ListView.Columns.Item(4).Width, ProgrammIni)
        IniSchreibe(Me.Text, "Listview.Columns(5).Width", ListView.Columns.Item(5).Width, ProgrammIni)
        IniKlarieren(ProgrammIni)

        ' Removes the old FileLogger3 key when it still holds a Projektverzeichnis value.
        If GetSetting("DallemexLoader", "FileLogger3", "Projektverzeichnis") <> "" Then DeleteSetting("DallemexLoader", "FileLogger3")
        ' Later failures, such as a Temp folder that cannot be deleted, do not block closing.
        On Error Resume Next
        Directory.Delete(AppData & "Temp", True)
        ' Starts dbk.exe with the database path without waiting for it to exit.
        If Datenbank.PrüfeDatenbankoptimierung(True) Then Shell(Arbeitsverzeichnis & "dbk.exe " & Datenbank.DataSource, AppWinStyle.NormalFocus, False, -1)
    End Sub


    'setzt neue Programmeinstellungen und überschreibt die alten
    Sub SetzeProgrammGrundeinstellungen()
        'diff stunden
        If IniLese("Standard", "DifferenzSekunden", "", ProgrammIni) = "" Then
            ' A key is written only when it reads back empty, so values already set are kept. For
            ' example, a missing DifferenzSekunden becomes 3.
            IniSchreibe("Standard", "DifferenzSekunden", 3, ProgrammIni)
        End If
        If IniLese("Standard", "DifferenzStunden", "", ProgrammIni) = "" Then
            IniSchreibe("Standard", "DifferenzStunden", True, ProgrammIni)
        End If
        If IniLese("Standard", "LöscheInPapierkorb", "", ProgrammIni) = "" Then
            IniSchreibe("Standard", "LöscheInPapierkorb", True, ProgrammIni)
        End If
        If IniLese("Standard", "LöscheLogfiles", "", ProgrammIni) = "" Then
            IniSchreibe("Standard", "LöscheLogfiles", 3, ProgrammIni)
        End If
    End Sub

    Sub HoleGrundeinstellungen()
        Programmversion()
        IniSchreibe("Standard", "Version", Dateiversion(Application.ExecutablePath, Versionstyp.Product), ProgrammIni)
        ' This width is read under the window title as it stands before the project title is set
        ' below.
        TreeViewProfile.Width = IniLese(Me.Text, "TreeViewProfile.Width", 250, ProgrammIni)
        ' Both delete options default to 0 when their keys are missing.
        LöscheInPapierkorb = IniLese("Standard", "LöscheInPapierkorb", 0, ProgrammIni)
        VorÜberschreibeInPapierkorb = IniLese("Standard", "VorÜberschreibeInPapierkorb", 0, ProgrammIni)
        Datenbank.DatenbankCheck()
        ' The window title now names the project and becomes the ini section for the layout values
        ' that follow.
        Me.Text = "FileLogger - Projekt: " & Path.GetFileNameWithoutExtension(Datenbank.DataSource)
        If Not Directory.Exists(AppData & "Logfiles") Then Directory.CreateDirectory(AppData & "Logfiles")
        PositionHolen(Me, True, "")
        TabProfile.Width = IniLese(Me.Text, "TabProfile.Width", TabProfile.Width, ProgrammIni)
        ListView.Columns.Item(0).Width = IniLese(Me.Text, "Listview.Columns(0).Width", ListView.Columns.Item(0).Width, ProgrammIni)
        ListView.Columns.Item(1).Width = IniLese(Me.Text, "Listview.Columns(1).Width", ListView.Columns.Item(1).Width, ProgrammIni)
        ListView.Columns.Item(4).Width = IniLese(Me.Text, "Listview.Columns(4).Width", ListView.Columns.Item(4).Width, ProgrammIni)
        ListView.Columns.Item(5).Width = IniLese(Me.Text, "Listview.Columns(5).Width", ListView.Columns.Item(5).Width, ProgrammIni)
        Aufräumen()
        If cmdAutoStart = True Then CheckAutostart()
        If cmdProfil > 0 Then ProfilMerken(cmdProfil)
        ' Any exception from the file association is ignored, so startup continues.
        Try
            Assoziieren("FileLogger", Application.ExecutablePath, "FileLoggerProfil", "FileLogger-Profilverknüpfung", 0, True)
        Catch ex As Exception
        End Try
        HoleLetzteProjekte()
        HoleProfile()
        ' The about box stays open until the profiles are loaded, and it closes before any profile
        ' runs.
        AboutBoxForm.Close()
        ProfileAbarbeiten()
        LadeFehlerLog()
        ' The update check is skipped when the program was started to run a profile.
        If cmdProfilStart = False Then CheckUpdate()

    End Sub

    Sub ProfileAbarbeiten()
        'Zu bearbeitende Profile ermitteln
        If cmdProfilAlternativ > 0 Then
            ' When the dialog returns OK and cmdProfil matches the alternative profile, that
            ' profile is remembered and the list reloaded. Cancel resets autostart and returns
            ' before any synchronisation.
            Select Case AlternativProfil.ShowDialog
                Case DialogResult.OK
                    If cmdProfil = cmdProfilAlternativ Then
                        ProfilMerken(cmdProfil)
                        HoleProfile()
                    End If
                Case DialogResult.Cancel
                    SetzeAutostartZurück()
                    Exit Sub
            End Select
        End If
        ' Autostart takes precedence: profile start runs Dateiabgleich only when autostart is off.
        If cmdAutoStart = True Then
            AutomatischeSynchronisation()
        ElseIf cmdProfilStart = True Then
            Dateiabgleich()
        End If
    End Sub


End Class
