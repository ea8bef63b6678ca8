' Validates and stores the options for a FileLogger shortcut (.filelogger link) to one
' synchronisation profile, using the profile database and the Dallemex helpers. On load, the form
' takes its parameters from the command line or from a link file the user picks, and fills the
' profile lists from the Profile table. Anzeige recomputes which controls are enabled whenever
' relevant checkboxes change. The OK handler checks the profile's folder flags and the entered
' fields before VerknüpfungErstellen is called. Closing the form saves the autocomplete entries
' and then terminates the whole program.
Imports Dallemex
Imports Database
Imports System.IO

Partial Public Class myVerknüpfung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every check in order and returns at the first failure, so VerknüpfungErstellen is
    ''' reached only when all of them pass. The database connection is opened once, used for three
    ''' queries and closed before any message box is shown.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim Hinweis As String
        Dim Anzahl1 As Integer = 0
        Dim Anzahl2 As Integer = 0
        Datenbank.DBO(Database.Text)

        Datenbank.Sql("Select *")
        Datenbank.Sql("FROM Profile")
        ' Val turns a non-numeric profile id into 0, so the query then finds no matching row.
        Datenbank.Sql("WHERE (((Profile.profil_id)=" & CLng(Val(profil.Text)) & "));")
        Dim pPath As String = ""
        Datenbank.DSO("", True)
        Datenbank.Ds.Read()
        ' The profile's path is the prefix used by the two counting queries below.
        pPath = Datenbank.Ds("profil_path")
        '----------------------------------------------------------------------------------------------------------------------
        'Hier wird geprüft, ob das eigene Profil Unterverzeichnisse hat, die selbst als Synchronisationsprofil angelegt sind
        'In diesem Fall würden bei der Synchronisation auch die Unterverzeichnisse von diesem Profil verwaltet werden
        '----------------------------------------------------------------------------------------------------------------------
        Datenbank.Sql("SELECT Count(*) AS anzahl")
        Datenbank.Sql("FROM Profile")
        ' Single quotes are doubled so the path can sit inside a SQL literal. The filter matches
        ' the profile itself and every profile whose path starts with its path plus a dot. For
        ' example, pPath "1.4" matches "1.4" and "1.4.2" but not "1.45".
        Datenbank.Sql("WHERE synchrontyp = " & CStr(1) & " and (profil_path='" & Replace(pPath, "'", "''") & "' Or profil_path Like '" & Replace(pPath, "'", "''") & ".%')" & _
                      " AND (QuelleIstSystemordner=" & CStr(2) & " OR ZielIstSystemordner=" & CStr(2) & ");")
        Datenbank.DSO("", True)
        Datenbank.Ds.Read()
        Anzahl1 = Datenbank.Ds("anzahl")
        '----------------------------------------------------------------------------------------------------------------------
        'Hier wird geprüft, ob das eigene Profil als Quelle oder Ziel ein Systemverzeichnis hat
        '----------------------------------------------------------------------------------------------------------------------
        Datenbank.Sql("SELECT Count(*) AS anzahl")
        Datenbank.Sql("FROM Profile")
        ' Same query as above, but it counts folder flag value 1 instead of 2.
        Datenbank.Sql("WHERE synchrontyp = " & CStr(1) & " and (profil_path='" & Replace(pPath, "'", "''") & "' Or profil_path Like '" & Replace(pPath, "'", "''") & ".%')" & _
                      " AND (QuelleIstSystemordner=" & CStr(1) & " OR ZielIstSystemordner=" & CStr(1) & ");")
        Datenbank.DSO("", True)
        Datenbank.Ds.Read()
        Anzahl2 = Datenbank.Ds("anzahl")
        Datenbank.DBC()
        '-----------------------------------------------------------------------------------------------------------------------
        If Anzahl1 > 0 And Autostart.Checked = True Then
            If Anzahl1 = 1 Then
                Hinweis = "Sie können keine automatische Synchronisation starten, da bei einem Profil ein Windows-Systemverzeichnis als Quell- oder Zielordner angegeben ist."
            Else : Hinweis = "Sie können keine automatische Synchronisation starten, da bei " & Anzahl1 & " Profilen ein Windows-Systemverzeichnis als Quell- oder Zielordner angegeben ist."
            End If
            ' The singular and plural texts differ only in wording; the count is inserted only in
            ' the plural case.
            Meldung.Msg(Hinweis, Meldung.Stil.Kritisch, Meldung.Buttons.OK_, Meldung.ButtonDefault.Button1, "Achtung - Möglicher Datenverlust bei automatischen Synchronisationen!", "", False, "", False)
            Exit Sub
        End If
        If Anzahl2 > 0 And Autostart.Checked = True Then
            If Anzahl2 = 1 Then
                Hinweis = "Bei einem Profil ist ein Quell- oder Zielordner angegeben, der vom System verwaltet wird. Bei automatischen (unbeaufsichtigten) Sychronisationen können Ordner oder Dateien gelöscht werden.##Soll die Verknüpfung trotzdem erstellt werden?"
            Else : Hinweis = "Bei " & Anzahl2 & " Profilen ist ein Quell- oder Zielordner angegeben, der vom System verwaltet wird. Bei automatischen (unbeaufsichtigten) Sychronisationen können Ordner oder Dateien gelöscht werden.##Soll die Verknüpfung trotzdem erstellt werden?"
            End If
            ' Profiles with flag 1 only produce a warning. The default button is No, so pressing
            ' Enter cancels creation.
            If Meldung.Msg(Hinweis, Meldung.Stil.Warnung, Meldung.Buttons.JaNein, Meldung.ButtonDefault.Button2, "Achtung - Möglicher Datenverlust bei automatischen Synchronisationen!", "", False, "", False) = Meldung.Ergebnis.Nein Then
                Exit Sub
            End If
        End If
        ' Normalises the drive list by removing colons, trimming and uppercasing. For example, "e:
        ' f:" becomes "E F".
        Drives.Text = UCase(Trim(Replace(Drives.Text, ":", "")))
        ' A non-empty list without a space is a single drive and is rejected; for example, "E:"
        ' becomes "E" and fails. An empty list is allowed.
        If Drives.Text.Length > 0 And InStr(Drives.Text, " ") = 0 Then
            Meldung.Msg("Es müssen mindestens zwei Alternativlaufwerke angegeben werden", Meldung.Stil.Kritisch, Meldung.Buttons.OK_, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            Drives.Focus()
            Exit Sub
        End If
        ' An e-mail recipient is only required when e-mail reporting is ticked.
        If Email.Checked = True Then
            If EmailTo1.Text = "" Then
                Meldung.Msg("Es muss ein E-Mail-Empfänger", Meldung.Stil.Kritisch, Meldung.Buttons.OK_, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                EmailTo1.Focus()
                Exit Sub
            End If
        End If
        VerknüpfungErstellen()
    End Sub
    ''' <summary>
    ''' Closing here also triggers FormClosing, so the autocomplete values are still saved.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Autocomplete values are keyed by the form caption. Load reads them with the same key after
    ''' the caption is final, so a form opened from a link file uses keys that contain the file
    ''' name.
    ''' </summary>
    Private Sub myVerknüpfung_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dallemex.AutoComplete.Speichern(Me.Text, GenerationPräfix)
        Dallemex.AutoComplete.Speichern(Me.Text, Drives)
        Dallemex.AutoComplete.Speichern(Me.Text, EmailTo1)
        Dallemex.AutoComplete.Speichern(Me.Text, EmailTo2)
        Dallemex.AutoComplete.Speichern(Me.Text, SmtpServer)
        ' The End statement after saving stops the entire application, not only this form.
        Dallemex.AutoComplete.Speichern(Me.Text, User)
        End
    End Sub
    ''' <summary>
    ''' Selects the help page that matches the caption of the active tab. Tabs not listed keep
    ''' whatever page was set before.
    ''' </summary>
    Private Sub myVerknüpfung_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim CurrentTab As String = Me.TabControl.SelectedTab.Text
        If CurrentTab = "Optionen" Then
            HelpProvider.HelpNamespace = "http://www.handbuch.example/Programmfunktionen/Optionen.htm"
        ElseIf CurrentTab = "nur Spiegelungen" Then
            HelpProvider.HelpNamespace = "http://www.handbuch.example/Programmfunktionen/nur_Spiegelungen.htm"
        ElseIf CurrentTab = "Timer" Then
            HelpProvider.HelpNamespace = "http://www.handbuch.example/Programmfunktionen/Timer.htm"
        ElseIf CurrentTab = "Emails" Then
            HelpProvider.HelpNamespace = "http://www.handbuch.example/Programmfunktionen/Email.htm"
        End If
    End Sub
    ''' <summary>
    ''' Order matters: the ini path and the shortcut folder must exist before HoleParameterAusDatei
    ''' reads its initial directory from the ini.
    ''' </summary>
    Private Sub Verknüpfung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider.HelpNamespace = "http://www.handbuch.example/Programmfunktionen/Optionen.htm"
        GeheZuArbeitsverzeichnis("")
        ProgrammIni = AppData & "FileLogger.ini"

        VerknüpfungDateiname.Text = ""
        '----------------------------------------------------------------------------------
        'Verzeichnis für Profilverknüpfungen anlegen, falls es nicht bereits vorhanden ist
        '----------------------------------------------------------------------------------
        If Not Directory.Exists(AppData & "Verknüpfungen") Then
            Directory.CreateDirectory(AppData & "Verknüpfungen")
        End If
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim Kommandozeile As String = HoleKommandozeile()
        If Not Kommandozeile = "" Then
            If Kommandozeile.Contains("FileLoggerLink:") Then   'Verknüpfung
                ' Quotes and the prefix are removed before parsing, and Panel5 is hidden; its
                ' height is subtracted so the form shrinks instead of leaving a gap.
                Kommandozeile = ReplaceAll(Kommandozeile, """", "", False)
                Kommandozeile = ReplaceAll(Kommandozeile, "FileLoggerLink:", "", False)
                Panel5.Visible = False
                Me.Height -= Panel5.Height
                If SplitteKommandozeile("", Kommandozeile) = False Then
                    End
                End If
            Else
                If SplitteKommandozeile(Kommandozeile, "") = False Then
                    End
                End If
            End If
        Else
            If SplitteKommandozeile(HoleParameterAusDatei, "") = False Then
                End
            End If
        End If
        ' Makes the profile name usable as a file name. For example, "C:\Daten\Foto" first loses
        ' the colon and then gets underscores, giving "C_Daten_Foto".
        Profilname.Text = Replace(Profilname.Text, ":", "")
        Profilname.Text = Replace(Profilname.Text, "/", "_")
        Profilname.Text = Replace(Profilname.Text, "\", "_")
        Profilname.Text = ReplaceAll(Profilname.Text, "__", "_", False)
        Datenbank.DBO(Database.Text)
        Datenbank.Sql("select * from Profile where profil_id=" & CLng(Val(profil.Text)))
        Datenbank.DSO("", True)
        Datenbank.Ds.Read()

        ' Any error while reading synchrontyp is ignored, and profiltyp keeps its previous text.
        ' Anzeige later enables or disables the mirror controls from that value.
        Try
            profiltyp.Text = Datenbank.Ds("synchrontyp")
        Catch ex As Exception
        End Try
        ' Both lists are filled from the same rows in the same order, so index i of the name list
        ' belongs to index i of the id list.
        Dim ListeProfilName, ListeProfilId As ArrayList
        Datenbank.Sql("SELECT Profile.profil_id, Profile.profil, Profile.gruppe, Profile.profil_path")
        Datenbank.Sql("FROM Profile")
        ' The rows are sorted by path so the list follows the profile hierarchy. Profiles named
        ' Dummy and those without a positive parent_id are left out.
        Datenbank.Sql("WHERE (((Profile.profil)<>'Dummy') AND ((Profile.parent_id)>0))")
        Datenbank.Sql("ORDER BY Profile.profil_path;")
        Datenbank.DSO("", True)
        ListeProfilName = New ArrayList
        ListeProfilId = New ArrayList
        Do While Datenbank.Ds.Read()
            ListeProfilName.Add(Datenbank.Ds("Profil"))
            ListeProfilId.Add(Datenbank.Ds("Profil_id"))
        Loop
        Datenbank.DBC()

        ProfilListe.Items.AddRange(ListeProfilName.ToArray)
        ProfilIdListe.Items.AddRange(ListeProfilId.ToArray)
        ' A leading blank entry is added to both alternative lists, which keeps their indices
        ' aligned and allows choosing no alternative profile.
        ProfilListeAlternativ.Items.Add("")
        ProfilListeAlternativ.Items.AddRange(ListeProfilName.ToArray)
        ProfilIdListeAlternativ.Items.Add("")
        ProfilIdListeAlternativ.Items.AddRange(ListeProfilId.ToArray)

        ' The id lists are positioned by text, using the ids parsed from the parameters.
        ProfilIdListe.Text = profil.Text
        ProfilIdListeAlternativ.Text = ProfilAlternativ.Text
        ' The autocomplete values are read only after the caption may have been changed by
        ' HoleParameterAusDatei, matching the key used when saving on close.
        Dallemex.AutoComplete.Holen(Me.Text, GenerationPräfix)
        Dallemex.AutoComplete.Holen(Me.Text, Drives)
        Dallemex.AutoComplete.Holen(Me.Text, EmailTo1)
        Dallemex.AutoComplete.Holen(Me.Text, EmailTo2)
        Dallemex.AutoComplete.Holen(Me.Text, SmtpServer)
        Dallemex.AutoComplete.Holen(Me.Text, User)
        ' Anzeige runs once here so the enabled states match the loaded parameters before the user
        ' interacts.
        Anzeige()
    End Sub
    ''' <summary>
    ''' Loops until a file with the .filelogger extension is chosen. Other files produce an error
    ''' and the dialog reopens, while cancelling ends the program. The last folder used is stored in
    ''' the ini for the next call.
    ''' </summary>
    Function HoleParameterAusDatei() As String
        Dim Filename As String

        Do
            With OpenFileDialog
                .InitialDirectory = CType(Dallemex.Ini.IniLese("Standard", "VerknüpfungInitialDirectory", AppData & "Verknüpfungen", ProgrammIni), String)
                .Title = "Verknüpfung auswählen"
                .Filter = "FileLogger-Verknüpfungen|*.filelogger"
                .FileName = ""
                If .ShowDialog = DialogResult.OK Then
                    GeheZuArbeitsverzeichnis("")
                    Filename = .FileName
                    ' The extension is compared in lower case, so ".FILELOGGER" is accepted too.
                    If Path.GetExtension(LCase(Filename)) = ".filelogger" Then
                        Ini.IniSchreibe("Standard", "VerknüpfungInitialDirectory", Path.GetDirectoryName(Filename), ProgrammIni)
                        VerknüpfungDateiname.Text = Filename
                        Exit Do
                    Else
                        Meldung.Msg("Bei der ausgewählten Datei handelt es sich nicht um eine FileLogger-Verknüpfung.", Meldung.Stil.Fehler, Meldung.Buttons.OK_, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    End If
                Else
                    End
                End If
            End With
        Loop
        GeheZuArbeitsverzeichnis("")
        ' The form switches to link-editing mode: the caption shows the link name and the name
        ' field becomes read-only. Panel5 is hidden here as well.
        Me.Text = "Verknüpfung: " & Path.GetFileNameWithoutExtension(VerknüpfungDateiname.Text)
        Profilname.Text = Path.GetFileName(VerknüpfungDateiname.Text)
        Label6.Text = "Verknüpfung:"
        Profilname.ReadOnly = True
        Panel5.Visible = False
        Me.Height -= Panel5.Height

        ' The file content is returned with a leading space and is parsed by the caller as if it
        ' were a command line.
        Return " " & Dallemex.MyIO.FileInput(VerknüpfungDateiname.Text)
    End Function

    ''' <summary>
    ''' One handler covers the main timer checkbox and all seven weekday checkboxes.
    ''' </summary>
    Private Sub Timer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.CheckedChanged, TimerSo.CheckedChanged, TimerSa.CheckedChanged, TimerFr.CheckedChanged, TimerDo.CheckedChanged, TimerMi.CheckedChanged, TimerDi.CheckedChanged, TimerMo.CheckedChanged
        Anzeige()
    End Sub

    ''' <summary>
    ''' Recomputes the enabled and checked state of dependent controls from the current inputs and
    ''' ends by calling Feldprüfung. It is called on load and after timer and e-mail changes.
    ''' </summary>
    Sub Anzeige()
        '--------------------------------
        'Timer-Modus
        '--------------------------------
        ShutdownBox.Enabled = Shutdown.Checked
        LabelUhr.Enabled = Timer.Checked
        LabelUhr.Enabled = Timer.Checked

        '--------------------------------
        ' Email
        '--------------------------------

        Email.Enabled = Autostart.Checked
        ' With Autostart off, e-mail reporting is not only disabled but also unticked, so a hidden
        ' option cannot stay active.
        If Email.Enabled = False Then
            Email.Checked = False
        End If
        EmailGruppe.Enabled = Email.Checked

        '--------------------------------
        ' SMTP-Email
        '--------------------------------
        GroupBoxSMTP.Enabled = smptmail.Checked
        PanelUrl.Enabled = Autostart.Checked

        '---------------------------------------------------------------------------------------------------
        ' Spiegelung - nur Spiegelung
        ' Bei reinen Spiegelprofilen darf keine Verzeichnisbeschneidung vorgenommen werden.
        ' Vermeidung, dass bei einem Löschauftrag aud Mirror-Profil alle Profile beschnitten werden.
        '---------------------------------------------------------------------------------------------------
        Select Case profiltyp.Text
            Case CStr(3)
                Spiegelung.Enabled = False
                Killdir.Enabled = False
                DirectCopy.Enabled = False
                DirectCopy1.Enabled = False
            Case CStr(1)
                Spiegelung.Enabled = False
                Killdir.Enabled = True
                DirectCopy.Enabled = False
                DirectCopy1.Enabled = False
            Case CStr(4)
                Spiegelung.Enabled = False
                Killdir.Enabled = False
                DirectCopy.Enabled = False
                DirectCopy1.Enabled = False
            Case CStr(5)
                Spiegelung.Enabled = False
                Killdir.Enabled = False
                DirectCopy.Enabled = False
                DirectCopy1.Enabled = False
            Case CStr(2)
                Spiegelung.Enabled = True
                Killdir.Enabled = True

                DirectCopy.Enabled = Autostart.Checked
                DirectCopy1.Enabled = Autostart.Checked
        End Select
        '------------------------------------------------------------------------------------------
        ' Hier wird der Freespace eingestellt
        '------------------------------------------------------------------------------------------
        FreespacePanel.Enabled = Freespace.Checked
        '----------------------------------------------------------------------------------------
        'Generationen definieren
        'Generationen sind alte Synchronisationen, dies können bei der Datensicherung die Verzeichnisse sein
        'die den einzelnen Tagen zugeordnet sind u.s.w. Bei der Synchronisation machen Generationen keinen Sinn,
        'da immer alles auf dem aktuellen Stand ist.
        '----------------------------------------------------------------------------------------------
        PräfixPanel.Enabled = Generationen.Value > 1 Or generationenfullhd.Checked = True
        Generationen.Enabled = (generationenfullhd.Checked = False)
        LogfileSizePanel.Enabled = AnhangLogfile.Checked
        USBPanel.Enabled = USBLaufwerk.Checked
        ' GenerationUmbenennen is unticked if SuffixIsRoot is off. Its enabled state is then
        ' overwritten below and depends on full-disk mode alone.
        GenerationUmbenennen.Enabled = SuffixIsRoot.Checked
        If GenerationUmbenennen.Enabled = False Then
            GenerationUmbenennen.Checked = False
        End If
        SuffixIsRoot.Enabled = (generationenfullhd.Checked = False)
        GenerationUmbenennen.Enabled = (generationenfullhd.Checked = False)
        PanelGenerationenFullHDReserve.Enabled = (generationenfullhd.Checked = True)
        ' Full-disk generations force both suffix options on, because their checkboxes are
        ' disabled in that mode and the user cannot tick them.
        If generationenfullhd.Checked = True Then
            SuffixIsRoot.Checked = True
            GenerationUmbenennen.Checked = True
        End If
        Feldprüfung()
    End Sub


    ''' <summary>
    ''' Uses Click so that re-evaluating the e-mail group follows the user's action directly.
    ''' </summary>
    Private Sub email_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Email.Click
        Anzeige()
    End Sub

End Class
