' Settings dialog that loads its checkboxes, numeric fields and update folder from the "Standard"
' section of ProgrammIni on Load and writes them back when OK is clicked. The INI file is
' therefore the state shared between this form and the rest of the program. OK also copies the two
' recycle-bin options into program-wide variables. It then either ends the tray monitoring or
' calls PrüfeSystray(True). Cancel closes the form without writing any settings.
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Dallemex
Imports Dallemex.Ini
Imports Dallemex.MyStrings
Imports Dallemex.MyRuntimes

Public Class Einstellungen

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' These two variables are assigned directly so the running session uses the new
        ' recycle-bin choices without rereading the INI file.
        LöscheInPapierkorb = MyLöscheInPapierkorb.Checked
        VorÜberschreibeInPapierkorb = MyVorÜberschreibeInPapierkorb.Checked
        IniSchreibe("Standard", "SystemVolumeInformationIgnorieren", SystemVolumeInformationIgnorieren.Checked, ProgrammIni)
        IniSchreibe("Standard", "RecyclerIgnorieren", RecyclerIgnorieren.Checked, ProgrammIni)
        IniSchreibe("Standard", "LöscheInPapierkorb", MyLöscheInPapierkorb.Checked, ProgrammIni)
        IniSchreibe("Standard", "VorÜberschreibeInPapierkorb", MyVorÜberschreibeInPapierkorb.Checked, ProgrammIni)
        IniSchreibe("Standard", "DifferenzSekunden", DifferenzSekunden.Value, ProgrammIni)
        IniSchreibe("Standard", "DifferenzStunden", DifferenzStunden.Checked, ProgrammIni)
        IniSchreibe("Standard", "LöscheLogfiles", LöscheLogfiles.Value, ProgrammIni)
        IniSchreibe("Standard", "SystrayAutostart", MessageSystrayAutostart.Checked, ProgrammIni)
        IniSchreibe("Standard", "UpdateOrdnerLokal", UpdateOrdnerLokal.Text, ProgrammIni)
        ' The message appears only if a startup shortcut named Filelogger.lnk exists or GetProcess
        ' reports an "fls" process. Any error from deleting the shortcut is swallowed, for example
        ' when the file is already gone.
        If MessageSystrayAutostart.Checked = False Then
            Dim myStartupfile As String = Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Startup), False, False, False)
            If File.Exists(myStartupfile & "Filelogger.lnk") = True Or GetProcess("fls", False, False) Then
                Meldung.Msg("Der FileLogger-Überwachungsmodus wird jetzt beendet und#beim nächsten Rechnerstart nicht mehr aktiviert,", Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Try : Kill(myStartupfile & "Filelogger.lnk") : Catch ex As Exception : End Try
                ' GetProcess is called again, this time with True as its first flag, after the
                ' message has announced that monitoring ends.
                GetProcess("fls", True, False)
            End If
        Else
            PrüfeSystray(True)
        End If

        ' Setting DialogResult lets a caller that used ShowDialog tell OK apart from Cancel.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub Einstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The update panel is visible only when the lowercased registered user name for FileLogger
        ' equals one of two fixed strings. Registrierung.User is queried once for each comparison.
        PanelUpdate.Visible = LCase(Registrierung.User("FileLogger", myGUID)) = "registriert für max mustermann" Or _
            LCase(Registrierung.User("FileLogger", myGUID)) = "registriert für beispielfirma"

        Formular.Zentrieren(Me)

        ' When a key is missing, these defaults apply: both ignore options on, deleting to the
        ' recycle bin on, overwriting into it off, 3 for DifferenzSekunden and LöscheLogfiles,
        ' tray autostart on, and an empty update folder.
        SystemVolumeInformationIgnorieren.Checked = IniLese("Standard", "SystemVolumeInformationIgnorieren", True, ProgrammIni)
        RecyclerIgnorieren.Checked = IniLese("Standard", "RecyclerIgnorieren", True, ProgrammIni)
        MyLöscheInPapierkorb.Checked = IniLese("Standard", "LöscheInPapierkorb", True, ProgrammIni)
        MyVorÜberschreibeInPapierkorb.Checked = IniLese("Standard", "VorÜberschreibeInPapierkorb", False, ProgrammIni)
        DifferenzSekunden.Value = CInt(IniLese("Standard", "DifferenzSekunden", 3, ProgrammIni))
        DifferenzStunden.Checked = IniLese("Standard", "DifferenzStunden", False, ProgrammIni)
        LöscheLogfiles.Value = CInt(IniLese("Standard", "LöscheLogfiles", 3, ProgrammIni))
        MessageSystrayAutostart.Checked = IniLese("Standard", "SystrayAutostart", True, ProgrammIni)
        UpdateOrdnerLokal.Text = IniLese("Standard", "UpdateOrdnerLokal", "", ProgrammIni)

    End Sub

    Private Sub OpenUpdateOrdnerLokal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenUpdateOrdnerLokal.Click

        With New FolderBrowserDialog
            .Description = "Wählen Sie einen Ordner für das automatische Update aus"
            ' The last browsed folder is kept under its own key and saved as soon as the browser
            ' returns OK, even if this dialog is later cancelled. It falls back to the current
            ' directory.
            .SelectedPath = IniLese("Standard", "UpdateOrdnerSelectedPath", CurDir(), ProgrammIni)
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                IniSchreibe("Standard", "UpdateOrdnerSelectedPath", .SelectedPath, ProgrammIni)
                UpdateOrdnerLokal.Text = .SelectedPath
            End If
        End With

    End Sub

    Private Sub PanelUpdate_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelUpdate.Paint

    End Sub

End Class
