' This code moves data from an old project folder into the current program and data folders at
' startup, and handles the main form's menus and toolbar. It reopens recent or linked project
' databases, fills the shortcut drop-downs from the .filelogger files in AppData\Verknüpfungen,
' runs FastSynch, deletes empty folders, empties the recycle bin, and restores a backup
' generation. Settings are shared through ProgrammIni and the registry entry for ProjektName.
' Database work goes through Database.Datenbank: DBO opens it, statement text is built by one or
' more Sql calls, DBE executes it or DSO opens a reader in Ds, and DBC closes it.
Imports GlacialComponents.Controls
Imports Enumerations
Imports Dallemex
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection.Assembly
Imports System.Windows.Forms.Application
Imports System.Data.Odbc
Imports Jet.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the project folder that was last saved in the registry for ProjektName and compares it
    ''' with the current program folder. If they differ and the old folder still exists, the user is
    ''' offered, one group at a time, to move INI files, project databases and profile shortcuts,
    ''' and then to delete or view the old folder.
    ''' </summary>
    Public Sub PrüfeIniPath()
        Dallemex.Version.Dateiversion(Application.ExecutablePath, Dallemex.Version.Versionstyp.Dateiversion)
        Dim Ordner() As String
        Dim Wurzelordner As String = LCase(GetSetting(ProjektName, "Default", "Projektverzeichnis", ""))
        Dim Meldung As String
        Dim Kopieren As Boolean
        ' A file matching *.vshost.exe in the current directory ends the method before anything is
        ' moved or saved, so the stored folder stays unchanged in that run.
        If Dir("*.vshost.exe") <> "" Then Exit Sub
        Try
            ' Both sides are lower-cased, so "C:\Prog\FL" and "c:\prog\fl" count as the same
            ' folder. An empty setting on a first start skips the migration, but the current
            ' folder is still saved at the end.
            If Wurzelordner <> "" And Wurzelordner <> LCase(StartupPath) Then
                If Directory.Exists(Wurzelordner) Then
                    ' "~" is a placeholder that each of the three prompts below replaces with its
                    ' own file kind.
                    Meldung = "In einem alten Projektverzeichnis wurden noch ~ gefunden.##" _
                        & "Sollen diese Daten in das aktuelle Projektverzeichnis übernommen werden?"
                    ' SearchOption.AllDirectories makes the search include every subfolder of the
                    ' old project folder.
                    Ordner = Directory.GetFiles(Wurzelordner, "*.ini", SearchOption.AllDirectories)
                    If Ordner.Length > 0 Then
                        If Msg(Replace(Meldung, "~", "INI-Dateien"), Stil.Achtung, Buttons.JaNein, ButtonDefault.Button1, "alte INI-Dateien gefunden", "", False, "", False) = Ergebnis.Ja Then
                            For Each iniFile In Ordner
                                ' The target keeps the path relative to the old folder, below the
                                ' program folder, so files from different subfolders stay apart.
                                Dim iniZiel As String = Path.Combine(StartupPath, iniFile.Substring(Wurzelordner.Length).TrimStart("\"c, "/"c))
                                Directory.CreateDirectory(Path.GetDirectoryName(iniZiel))
                                FileCopy(iniFile, iniZiel)
                                ' A source that cannot be deleted is left behind silently, and its
                                ' copy still counts as moved.
                                Try
                                    Kill(iniFile)
                                Catch ex As System.Exception
                                    'Moga nicht löschbar sein
                                End Try
                            Next
                            ' Set once the user agrees to any one group; only then is deleting the
                            ' old folder offered.
                            Kopieren = True
                        End If
                    End If

                    ' Unlike the INI files, databases are copied flat into AppData\Profile by file
                    ' name alone, so databases with the same name from different subfolders get
                    ' the same target path.
                    Ordner = Directory.GetFiles(Wurzelordner, "*.mdb", SearchOption.AllDirectories)
                    If Ordner.Length > 0 Then
                        If Msg(Replace(Meldung, "~", "Projekt-Datenbanken"), Stil.Achtung, Buttons.JaNein, ButtonDefault.Button1, "alte Projekt-Datenbanken gefunden", "", False, "", False) = Ergebnis.Ja Then
                            For Each mdbFile In Ordner
                                If Not Directory.Exists(AppData & "Profile") Then Directory.CreateDirectory(AppData & "Profile")
                                ' InStr returns 0 when the text is absent. A file whose
                                ' lower-cased path contains "ressource.mdb" is therefore deleted
                                ' without being copied, and every other database is copied first.
                                If InStr(LCase(mdbFile), "ressource.mdb") = 0 Then
                                    FileCopy(mdbFile, AppData & "Profile\" & Path.GetFileName(mdbFile))
                                    Try
                                        Kill(mdbFile)
                                    Catch ex As System.Exception
                                        'Moga nicht löschbar sein
                                    End Try
                                Else
                                    Try
                                        Kill(mdbFile)
                                    Catch ex As System.Exception
                                        'Moga nicht löschbar sein
                                    End Try
                                End If
                            Next
                            Kopieren = True
                        End If
                    End If

                    ' Shortcut files go to AppData\Verknüpfungen, the folder that
                    ' LadeVerknüpfungen lists in the menus.
                    Ordner = Directory.GetFiles(Wurzelordner, "*.filelogger", SearchOption.AllDirectories)
                    If Ordner.Length > 0 Then
                        If Msg(Replace(Meldung, "~", "Profil-Verknüpfungen"), Stil.Achtung, Buttons.JaNein, ButtonDefault.Button1, "alte Profil-Verknüpfungen gefunden", "", False, "", False) = Ergebnis.Ja Then
                            For Each VKnpfg In Ordner
                                If Not Directory.Exists(AppData & "Verknüpfungen") Then Directory.CreateDirectory(AppData & "Verknüpfungen")
                                FileCopy(VKnpfg, AppData & "Verknüpfungen\" & Path.GetFileName(VKnpfg))
                                Try
                                    Kill(VKnpfg)
                                Catch ex As System.Exception
                                    'Moga nicht löschbar sein
                                End Try
                            Next
                            Kopieren = True
                        End If
                    End If

                    If Kopieren Then
                        If Msg("Die ausgewählten Einstellungen wurden übernommen.##" _
                            & "Soll der alte Projektordner jetzt gelöscht werden?", Stil.Frage, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False) = Ergebnis.Ja Then

                            ' Each file first has its attributes reset to Normal, so Kill can also
                            ' remove read-only files. Errors on either step are ignored file by
                            ' file, so one locked file does not stop the loop.
                            Ordner = Directory.GetFiles(Wurzelordner, "*.*", SearchOption.AllDirectories)
                            For Each File As String In Ordner
                                Try
                                    SetAttr(File, FileAttribute.Normal)
                                Catch ex As System.Exception

                                End Try
                                Try
                                    Kill(File)
                                Catch ex As System.Exception
                                    'Moga nicht löschbar sein
                                End Try
                            Next

                            ' The root is added before its subfolders, so LeereOrdnerLöschen can
                            ' remove the old folder itself once it is empty.
                            Dim DirAl As New ArrayList
                            DirAl.Add(Wurzelordner)
                            Standard.GetAllDirectory(Wurzelordner, DirAl)
                            LeereOrdnerLöschen(DirAl, False)

                            ' A folder that still exists after the cleanup means some file or
                            ' subfolder was left. The user is told, and the folder is opened so
                            ' they can see what remains.
                            If Directory.Exists(Wurzelordner) Then
                                Msg("Der alte Projektordner konnte nicht gelöscht werden und wird jetzt angezeigt.##" _
                                    & "Überprüfen Sie das Problem.", Stil.Fehler, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
                                Autostart(Wurzelordner)
                            End If
                        Else
                            ' When the user declines deletion, the old folder is only opened.
                            Msg("Der alte Projektordner wird jetzt angezeigt.", Stil.Info, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
                            Autostart(Wurzelordner)
                        End If

                    End If

                End If
            End If
        Catch ex As Exception
            ' The exception text is appended to the message.
            Msg("Die Übernahme der alten Projektdaten ist fehlgeschlagen.##" & ex.Message, Stil.Fehler, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
            Exit Sub
        End Try

        ' This runs only when no error occurred above, so a migration that failed partway is
        ' offered again at the next start.
        SaveSetting(ProjektName, "Default", "Projektverzeichnis", StartupPath)
    End Sub


    ''' <summary>
    ''' Starts FLI.exe through Shell by name alone, so it is resolved from the current directory or
    ''' the search path. Any failure to start it is swallowed.
    ''' </summary>
    Private Sub HomepageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomepageToolStripMenuItem.Click
        Try
            Shell("FLI.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The context menu entry and the main menu entry below both run the same method.
    ''' </summary>
    Private Sub CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Click
        EingeleseneDateienAlsAktuellenStandÜbernehmen()
    End Sub

    Private Sub MenüEingeleseneDateienAlsAktuellenStandÜbernehmen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Click
        EingeleseneDateienAlsAktuellenStandÜbernehmen()
    End Sub

    ''' <summary>
    ''' After confirmation, every row in quelldateien is flagged as synchronised and ÜbergabePool
    ''' runs. Then both file tables are emptied, and SynchrondateienEinlesen(1) reads them in again,
    ''' so the files just read in become the new comparison baseline.
    ''' </summary>
    Sub EingeleseneDateienAlsAktuellenStandÜbernehmen()
        If Msg("Sollen die eingelesenen Dateien als aktueller Stand übernommen werden?", Stil.Frage, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False) = Ergebnis.Ja Then
            Database.Datenbank.DBO("")
            ' -1 is True in Access, so every source row is flagged before ÜbergabePool runs.
            Database.Datenbank.Sql("update quelldateien set synchronisiert =-1")
            Database.Datenbank.DBE("", True, True)
            ÜbergabePool()
            ' The status window stays visible while the tables are cleared and read in again, and
            ' it is hidden at the end.
            Status.Show(Status.StatusAktion.Anzeigen, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
            Database.Datenbank.DBO("")
            ' "delete * from" is Jet/Access syntax. Both deletes run on one connection, which DBC
            ' closes after the second.
            Database.Datenbank.Sql("delete * from quelldateien")
            Database.Datenbank.DBE("", True, True)
            Database.Datenbank.Sql("delete * from zieldateien")
            Database.Datenbank.DBE("", True, True)
            Database.Datenbank.DBC()
            SynchrondateienEinlesen(1)
            Status.Show(Status.StatusAktion.Ausblenden, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
        End If
    End Sub

    ''' <summary>
    ''' Focus comes first so the selection shows as highlighted. BeginUpdate and EndUpdate suppress
    ''' a redraw for each item while all of them are selected.
    ''' </summary>
    Private Sub MenüAllesMarkieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAllesMarkieren.Click
        With ListView
            .Focus()
            .BeginUpdate()
            Dim i As Long
            ' On an empty list, Count - 1 is -1, so the loop body never runs.
            For i = 0 To ListView.Items.Count - 1
                .Items(i).Selected = True
            Next
            .EndUpdate()
        End With
    End Sub

    Private Sub MenüMarkierungUmkehren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüMarkierungUmkehren.Click
        ListView.Focus()
        Dim i As Long
        ' Each item's Selected flag is flipped, so selected items become unselected and the others
        ' become selected.
        For i = 0 To ListView.Items.Count - 1
            With ListView
                If .Items(i).Selected Then
                    .Items(i).Selected = False
                Else
                    .Items(i).Selected = True
                End If
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Substring strips the numbered prefix, up to its blank, from the menu text.
    ''' The toolbar list passes its text unchanged.
    ''' </summary>
    Private Sub MenüZuletztGeöffneteProjekte_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenüZuletztGeöffneteProjekte.DropDownItemClicked
        ÖffneLetztesProjekt(Trim(e.ClickedItem.Text.Substring(InStr(e.ClickedItem.Text, " "))))
    End Sub

    ''' <summary>
    ''' Clicking the button part opens the drop-down and rebuilds the shortcut entries from disk.
    ''' </summary>
    Private Sub ToolbarÖffnen_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolbarÖffnen.ButtonClick
        ToolbarÖffnen.ShowDropDown()
        LadeVerknüpfungen()
    End Sub

    ''' <summary>
    ''' Opens a project database through Datenbanköffnen.
    ''' </summary>
    Private Sub TBarÖffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBarÖffnen.Click
        Datenbanköffnen()
    End Sub

    Private Sub ToolbarZuletztGeöffneteProjekte_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarZuletztGeöffneteProjekte.DropDownItemClicked
        ÖffneLetztesProjekt(e.ClickedItem.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the shortcut list each time the File menu is clicked, so files added on disk appear
    ''' without a restart.
    ''' </summary>
    Private Sub MenüDatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüDatei.Click
        LadeVerknüpfungen()
    End Sub


    ''' <summary>
    ''' Clears both shortcut drop-downs and, when *.filelogger files exist, adds one entry per file,
    ''' a separator and an edit entry to each. When the folder is missing, both lists stay empty but
    ''' their visibility is left as it was.
    ''' </summary>
    Public Sub LadeVerknüpfungen()
        MenüVerknüpfungen.DropDownItems.Clear()
        ToolbarVerknüpfungen.DropDownItems.Clear()
        If Directory.Exists(AppData & "Verknüpfungen") Then
            If Directory.GetFiles(AppData & "Verknüpfungen", "*.filelogger").Length > 0 Then
                For Each Verknüpfung In Directory.GetFiles(AppData & "Verknüpfungen", "*.filelogger")
                    ' The "..." suffix is what StarteProfil strips again. For example,
                    ' "Backup.filelogger" is shown as "Backup..." and is opened again as
                    ' "Backup.filelogger".
                    MenüVerknüpfungen.DropDownItems.Add(Path.GetFileNameWithoutExtension(Verknüpfung) & "...")
                    ToolbarVerknüpfungen.DropDownItems.Add(Path.GetFileNameWithoutExtension(Verknüpfung) & "...")
                Next
                ' In a ToolStrip item collection, adding the text "-" creates a separator.
                MenüVerknüpfungen.DropDownItems.Add("-")
                ToolbarVerknüpfungen.DropDownItems.Add("-")

                MenüVerknüpfungen.DropDownItems.Add("Verknüpfungen bearbeiten...")
                ToolbarVerknüpfungen.DropDownItems.Add("Verknüpfungen bearbeiten...")

                ' Both drop-downs are shown only when at least one shortcut file exists, and
                ' hidden when the folder has none.
                MenüVerknüpfungen.Visible = True
                ToolbarVerknüpfungen.Visible = True
            Else
                MenüVerknüpfungen.Visible = False
                ToolbarVerknüpfungen.Visible = False
            End If
        End If
    End Sub

    Private Sub ToolbarÖffnen_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolbarÖffnen.DropDownOpened
        LadeVerknüpfungen()
    End Sub

    ''' <summary>
    ''' Items are told apart by their text. Only the exact edit entry opens the editor, and any
    ''' other text is treated as a shortcut name.
    ''' </summary>
    Private Sub MenüVerknüpfungen_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenüVerknüpfungen.DropDownItemClicked
        If e.ClickedItem.Text <> "Verknüpfungen bearbeiten..." Then
            StarteProfil(e.ClickedItem.Text)
        Else
            VerknüpfungBearbeiten()
        End If
    End Sub

    Private Sub ToolbarVerknüpfungen_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarVerknüpfungen.DropDownItemClicked
        If e.ClickedItem.Text <> "Verknüpfungen bearbeiten..." Then
            StarteProfil(e.ClickedItem.Text)
        Else
            VerknüpfungBearbeiten()
        End If
    End Sub

    Public Sub VerknüpfungBearbeiten()
        ' The editor is started from Arbeitsverzeichnis through Shell.
        Shell(Arbeitsverzeichnis & "fll.exe ", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Turns a menu text back into a shortcut file name. The first line of that file is read as a
    ''' command line and becomes the current project database, followed by the same reload sequence
    ''' ÖffneLetztesProjekt uses.
    ''' </summary>
    Public Sub StarteProfil(ByVal Verknüpfung As String)
        Verknüpfung = Replace(Verknüpfung, "...", "")
        Verknüpfung = Verknüpfung & ".filelogger"
        ' File number 1 is used. FileClose without arguments closes every file opened with
        ' FileOpen, not just this one.
        FileOpen(1, AppData & "Verknüpfungen\" & Verknüpfung, OpenMode.Input)
        Dim Datenbank As String = LineInput(1)
        FileClose()

        ' The next line saves cmdDatabase, not the raw line that was read, as the project
        ' database.
        Standard.HoleKommandozeile(Datenbank, "")
        IniSchreibe("Standard", "Projektdatenbank", cmdDatabase, ProgrammIni)
        ' The settings are reloaded, the database is added to the recent list, and the file lists
        ' are read in again, in the same order as after opening a recent project.
        HoleGrundeinstellungen()
        LetzteDatenbankMerken()
        SynchrondateienEinlesen(1)
    End Sub

    Private Sub OptionenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüOptionen.Click
        ' Shows the settings form as a modal dialog.
        Einstellungen.ShowDialog()
    End Sub

    Private Sub LogfilesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LogfilesToolStripMenuItem.Click
        ' Opens the log file folder.
        Autostart(AppData & "Logfiles")
    End Sub


    ''' <summary>
    ''' Finds the profile named 'FastSynch' or creates it with ProfilNeuanlage, and keeps its id in
    ''' MyProfilId. If the user confirms the profile dialog, that id becomes both cmdProfil and
    ''' Dummyprofil, and StartAbgleich runs.
    ''' </summary>
    Private Sub MenüFastSynch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenüFastSynch.Click
        Database.Datenbank.DBO("")
        Database.Datenbank.Sql("select * from profile where profil = 'FastSynch'")
        Database.Datenbank.DSO("", True)
        If Database.Datenbank.Ds.HasRows = False Then
            MyProfilId = ProfilNeuanlage(-1, False, 2, "FastSynch")
        Else
            Database.Datenbank.Ds.Read()
            MyProfilId = Database.Datenbank.Ds.Item("profil_id")
        End If
        ' The connection is closed before the modal dialog opens, so it is not held open while the
        ' user edits.
        Database.Datenbank.DBC()

        If ProfilForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ProfilForm.Dispose()
            cmdProfil = MyProfilId
            Dummyprofil = MyProfilId
            StartAbgleich()
        Else
            ' On cancel, Dummyprofil is cleared so no FastSynch profile stays marked for the next
            ' run.
            Dummyprofil = ""
            ProfilForm.Dispose()
        End If
    End Sub

    Private Sub MenüLiveUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüLiveUpdate.Click
        ' Starts the update check through StartLiveUpdate.
        StartLiveUpdate()
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder, collects it and all of its subfolders, and deletes the empty
    ''' ones while logging to a new file. Abbruch is reset at the start and the end, and is checked
    ''' after each long step, so a cancel skips the rest.
    ''' </summary>
    Private Sub MenüLeereOrdnerLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüLeereOrdnerLöschen.Click
        Dim Ordner As String = ""
        Dim DirAl As ArrayList
        Abbruch = False

        With BrowserDialog
            .Description = "Wählen Sie einen Ordner"
            ' The last folder chosen is saved under the form caption as the section, and
            ' Arbeitsverzeichnis is the default when none is saved yet.
            .SelectedPath = IniLese(Me.Text, "LeereOrdnerLöschen", Arbeitsverzeichnis, ProgrammIni)

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Ordner = .SelectedPath
                IniSchreibe(Me.Text, "LeereOrdnerLöschen", .SelectedPath, ProgrammIni)
                ' The extra check option of the message decides whether the chosen folder itself
                ' is also a candidate. Its state is read back through Meldung.ReturnZusatzoption.
                If Msg("Ordner """ & Ordner & """ prüfen und alle leeren Verzeichnisse löschen?", Stil.Frage, Buttons.Standard, ButtonDefault.Button1, "", "", True, "inklusive den ausgewählten Ordner", True) = Ergebnis.Ja Then
                    DirAl = New ArrayList
                    Status.Show(Status.StatusAktion.Starten, 0, "Prüfe " & Ordner, "Status", False, "", "", True, 0, Nothing, False, 0, True)
                    If Meldung.ReturnZusatzoption Then DirAl.Add(Ordner)
                    Standard.GetAllDirectory(Ordner, DirAl)

                    If Not Abbruch Then
                        ' The time stamp makes each run's log name unique to the second. For
                        ' example, a start at 14:05:09 gives a name ending in _140509.log.
                        MeinLogfile = AppData & "Logfiles\" & Format(Now, "yyyyMMdd_HHmmss") & ".log"
                        FileLoggerRuntime.Logfile.Schreibe(MeinLogfile, "Suche leere Ordner in " & Ordner, True, True, False, False)
                        ' When LeereOrdnerLöschen returns False, the log file written during the
                        ' run is opened for the user.
                        If LeereOrdnerLöschen(DirAl, True) Then
                            ' A cancelled run gets no success message.
                            If Not Abbruch Then Msg("Alle leeren Ordner wurden gelöscht.", Stil.OK, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
                        Else
                            Msg("Es konnten nicht alle leeren Ordner gelöscht werden.##" _
                                & "Die Protokolldatei wird jetzt eingeblendet.", Stil.Achtung, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
                            Autostart(MeinLogfile)
                        End If
                    End If
                End If
            End If
        End With

        ' Runs on every exit path, including a cancelled folder dialog, so the status window is
        ' always hidden.
        Status.Show(Status.StatusAktion.Ausblenden, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
        Abbruch = False
    End Sub

    Private Sub MenüPapierkörbeLeeren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüPapierkörbeLeeren.Click
        If Msg("Möchten Sie den Inhalt des Papierkorbs unwiderruflich leeren?", Stil.Frage, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False) = Ergebnis.Ja Then
            ' The user's confirmation comes first, and Papierkorb is then called with True.
            FileLoggerRuntime.Lösche.Papierkorb(True)
        End If
    End Sub

    Private Sub MenüAufräumem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenüAufräumem.DropDownOpening
        ' The defragmentation entry is hidden each time the menu opens.
        MenüFestplattenDefragmentieren.Visible = False
    End Sub

    ''' <summary>
    ''' Makes the given database the current project. This is skipped when the database is already
    ''' open (compared case-insensitively), and it is refused with a message when the file is
    ''' missing or CheckDatenbank rejects it.
    ''' </summary>
    Public Sub ÖffneLetztesProjekt(ByVal Datenbank As String)
        If LCase(Datenbank) = LCase(Database.Datenbank.DataSource) Then Exit Sub
        If Not File.Exists(Datenbank) Then
            Msg("Die ausgewählte Datenbank existiert nicht mehr.", Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            ' LetzteDatenbankMerken is also called for a missing file, so the recent list is
            ' rewritten after the failed attempt.
            LetzteDatenbankMerken()
            Exit Sub
        End If

        If Global.FileLogger.Datenbank.CheckDatenbank(Datenbank) Then
            ' The INI is written first, because HoleGrundeinstellungen reloads the settings from
            ' it.
            IniSchreibe("Standard", "Projektdatenbank", Datenbank, ProgrammIni)
            HoleGrundeinstellungen()
            LetzteDatenbankMerken()
            SynchrondateienEinlesen(1)
        Else
            Msg("Bei der ausgewählten Datei """ & Path.GetFileName(Datenbank) & """ " _
                & "handelt es sich nicht um eine FileLogger-Projektdatenbank.", Stil.Warnung, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
        End If
    End Sub

    Private Sub FreischaltenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreischaltenToolStripMenuItem.Click
        ' Opens the registration dialog with the product name and myGUID.
        Registrierung.Show("FileLogger", myGUID, "")
    End Sub

    Private Sub MenüOnlinehandbuch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüOnlinehandbuch.Click
        Autostart("https://www.produktseite.example")
    End Sub

    Private Sub MenüAktuelleNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAktuelleNews.Click
        Autostart("https://www.produktseite.example/News/Index")
    End Sub

    ''' <summary>
    ''' Rebuilds the restore submenu from the Generationen_&lt;tag&gt;_*.log files of the selected
    ''' profile. The submenu is disabled when no profile is selected or the log folder is missing;
    ''' in those cases the previous entries are not cleared.
    ''' </summary>
    Private Sub MenüAktionen_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenüAktionen.DropDownOpening
        If IsNothing(TreeViewProfile.SelectedNode) Then
            MenüGenerationWiederherstellen.Enabled = False
            Exit Sub
        ElseIf Not IO.Directory.Exists(AppData & "Logfiles") Then
            MenüGenerationWiederherstellen.Enabled = False
            Exit Sub
        Else
            MenüGenerationWiederherstellen.DropDownItems.Clear()
            ' The Tag of the selected tree node goes into the file name pattern, and it is
            ' appended again as the last field of each item's Tag.
            Dim Dateien As String() = IO.Directory.GetFiles(AppData & "Logfiles", "Generationen_" & TreeViewProfile.SelectedNode.Tag & "_*.log")
            Dim Item As ToolStripMenuItem = Nothing
            Dim LetztesLaufwerk As String = ""
            For Each Datei As String In Dateien
                ' Each line holds semicolon-separated columns: the shown date part, the drive, the
                ' generation name and an optional flag.
                FileOpen(1, Datei, OpenMode.Input)
                While Not EOF(1)
                    Dim Zeile As String = LineInput(1)
                    Dim Spalte() As String = Split(Zeile, ";")
                    ' A separator goes in whenever the drive changes from one line to the next.
                    ' LetztesLaufwerk is not reset per file, so this also applies across file boundaries.
                    If LetztesLaufwerk <> "" And LetztesLaufwerk <> Spalte(1) Then
                        MenüGenerationWiederherstellen.DropDownItems.Add("-")
                    End If
                    LetztesLaufwerk = Spalte(1)
                    ' For example, the line "X;D:;Gen1" gives the caption "Gen1 auf Laufwerk D:
                    ' vom X" and the Tag "X|D|Gen1|False|" followed by the profile tag.
                    Item = New ToolStripMenuItem(Spalte(2) & " auf Laufwerk " & Spalte(1) & " vom " & Spalte(0))
                    Item.Tag = Spalte(0) & "|"
                    ' Only the first character of the drive column goes into the Tag, so "D:" is
                    ' stored as "D".
                    Item.Tag &= Spalte(1).Substring(0, 1) & "|"
                    Item.Tag &= Spalte(2) & "|"
                    ' A line with only three columns throws on Spalte(3). The flag then defaults
                    ' to False, and the name is appended to the path instead of replacing the
                    ' folder.
                    Try
                        Item.Tag &= Spalte(3) & "|"
                    Catch ex As Exception
                        Item.Tag &= False & "|"
                    End Try
                    Item.Tag &= TreeViewProfile.SelectedNode.Tag
                    MenüGenerationWiederherstellen.DropDownItems.Add(Item)
                End While
                FileClose()
            Next
            ' Enabled only when at least one log line produced an item.
            MenüGenerationWiederherstellen.Enabled = MenüGenerationWiederherstellen.DropDownItems.Count > 0
        End If

    End Sub

    ''' <summary>
    ''' Splits the Tag built when the menu opened into date, drive letter, name, flag and profile
    ''' id. After confirmation it points the target folder of the affected profiles at the chosen
    ''' generation and then runs Dateiabgleich.
    ''' </summary>
    Private Sub MenüGenerationWiederherstellen_DropDownItemClicked(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
                Handles MenüGenerationWiederherstellen.DropDownItemClicked
        Dim Item() As String = Split(e.ClickedItem.Tag, "|")
        Dim Datenbank As String = ""
        If Msg("Soll die Synchronisation '" & Item(2) & "' auf Laufwerk " _
               & Item(1) & ": vom  " & Item(0) & " wiederhergestellt werden?", Stil.Frage, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False) <> Ergebnis.Ja Then Exit Sub
        Database.Datenbank.DBO("")
        ' These three Sql calls build one query that reads the profil_path of the profile named in
        ' the Tag.
        Database.Datenbank.Sql("SELECT *")
        Database.Datenbank.Sql("FROM Profile")
        Database.Datenbank.Sql("WHERE profil_id=" & Item(4))
        Database.Datenbank.DSO("", True)
        Database.Datenbank.Ds.Read()
        Datenbank = Database.Datenbank.Ds.Item("profil_path")
        ' When the flag is set, the drive and name replace the drive part of the original path
        ' (its first two characters; on Linux the drive's folder), e.g. "C:\Backup\X" with drive D and name Gen1 gives "D:\Gen1" &
        ' "\Backup\X" = "D:\Gen1\Backup\X".
        If CBool(Item(3)) Then
            Database.Datenbank.Sql("UPDATE Profile SET Profile.zielordner = '" _
                                      & Replace(Laufwerkswurzel(Item(1)), "'", "''") & "\" & Replace(Item(2), "'", "''") & "' & Mid([zielordner_original]," & Len(Laufwerkswurzel(Item(1))) + 1 & ")")
        Else
            ' Without the flag, the name is appended to the end of the path. For example, if
            ' Laufwerkswurzel gives "D:", "C:\Backup\X" becomes "D:" & "\Backup\X" & "Gen1" =
            ' "D:\Backup\XGen1".
            Database.Datenbank.Sql("UPDATE Profile SET Profile.zielordner = '" _
                                      & Replace(Laufwerkswurzel(Item(1)), "'", "''") & "' & Mid([zielordner_original]," & Len(Laufwerkswurzel(Item(1))) + 1 & ") & '" & Replace(Item(2), "'", "''") & "'")
        End If

        ' The update hits the profiles a generation run backs up: the selected profile and those whose
        ' profil_path starts with its path followed by ".", leaving out locked and group entries.
        ' Single quotes are doubled for the Access string literal.
        Database.Datenbank.Sql("WHERE (((Profile.zielordner) Is Not Null) AND (profil_path='" & Replace(Datenbank, "'", "''") & "' OR profil_path Like '" & Replace(Datenbank, "'", "''") & ".%') AND gesperrt = 0 AND gruppe = 0);")
        ' The UPDATE above and the WHERE clause form one statement, which DBE runs.
        Database.Datenbank.DBE("", True, True)
        Database.Datenbank.DBC()

        ' The comparison runs only after the target folders point at the chosen generation.
        Dateiabgleich()
    End Sub

    Private Sub HilfeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem.Click
    End Sub

    Private Sub HilfeToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem.DropDownOpening
    End Sub

    Private Sub FileLogger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The End statement stops the whole program at once, without running the form's closing
        ' events.
        If e.KeyCode = Keys.Escape Then
            End
        End If
    End Sub
End Class
