' Turns the form's settings into a single line of slash-prefixed switches, saves it as a
' ".filelogger" file, and reads such a line back to fill the controls. SplitteKommandozeile fills
' the controls from a given string, a named file or the process command line. Feldprüfung runs
' after edits and enables the OK and test-mail buttons. VerknüpfungErstellen builds the line,
' writes it and calls PrüfeSystray, which sets or clears the Run registry value and starts fls.exe
' when GetProcess reports none. The writer and the parser must agree on switch names, because the
' line is split on " /" and each piece is matched by its prefix.
Imports System.IO
Imports Dallemex
Imports Dallemex.Ini
Imports Dallemex.MyRuntimes
Imports Dallemex.MyStrings

Partial Public Class myVerknüpfung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two flags are kept apart: BlnOK gates the OK button and collects every problem, while
    ''' blnTest gates the test-mail button and collects only the mail-field problems.
    ''' </summary>
    Public Sub Feldprüfung()

        Dim Drivebuchstabe As String
        Dim BlnOK As Boolean = True
        Dim blnTest As Boolean = True

        ' Every marker is cleared first, because SetError with an empty string removes an icon.
        ' Without this, a field fixed since the last call would keep its old error.
        Fehler.SetError(EmailTo1, "")
        Fehler.SetError(SmtpServer, "")
        Fehler.SetError(User, "")
        Fehler.SetError(Passwort, "")
        Fehler.SetError(Drives, "")
        Fehler.SetError(GenerationPräfix, "")

        ' The recipient is checked only when email is on, and the server, user and password are
        ' checked only while the SMTP group box is enabled.
        If Email.Checked Then
            If Trim(EmailTo1.Text) = "" Then
                Fehler.SetIconAlignment(EmailTo1, ErrorIconAlignment.MiddleRight)
                Fehler.SetError(EmailTo1, "Es muss ein E-Mail-Empfänger angegeben werden")
                BlnOK = False
                blnTest = False
            End If
            If GroupBoxSMTP.Enabled Then
                If Trim(SmtpServer.Text) = "" Then
                    Fehler.SetIconAlignment(SmtpServer, ErrorIconAlignment.MiddleRight)
                    Fehler.SetError(SmtpServer, "Es muss der SMTP-Server angegeben werden")
                    BlnOK = False
                    blnTest = False
                End If
                If Trim(User.Text) = "" Then
                    Fehler.SetIconAlignment(User, ErrorIconAlignment.MiddleRight)
                    Fehler.SetError(User, "Es muss der Benutzername angegeben werden")
                    BlnOK = False
                    blnTest = False
                End If
                If Trim(Passwort.Text) = "" Then
                    Fehler.SetIconAlignment(Passwort, ErrorIconAlignment.MiddleRight)
                    Fehler.SetError(Passwort, "Es muss das Passwort angegeben werden")
                    BlnOK = False
                    blnTest = False
                End If
            End If
        End If

        Drivebuchstabe = UCase(Trim(Replace(Drives.Text, ":", "")))
        ' The drive list is separated by spaces, so any non-empty text without a space counts as
        ' one drive and is rejected. For example, "E" fails, "E F" passes and empty text passes.
        If Drives.Text.Length > 0 And InStr(Drives.Text, " ") = 0 Then
            Fehler.SetIconAlignment(Drives, ErrorIconAlignment.MiddleRight)
            Fehler.SetError(Drives, "Es müssen mindestens zwei Alternativlaufwerke angegeben werden")
            BlnOK = False
        End If

        ' A folder prefix is required only when more than one generation is kept. With
        ' Generationen at 1 an empty prefix passes; at 2 it fails.
        If Generationen.Value > 1 And Trim(GenerationPräfix.Text) = "" Then
            Fehler.SetIconAlignment(GenerationPräfix, ErrorIconAlignment.MiddleRight)
            Fehler.SetError(GenerationPräfix, "Es muss ein Ordnerpräfix angegeben werden")
            BlnOK = False
        End If

        ' Drive and prefix errors do not clear blnTest, so they block OK but leave the test mail
        ' available.
        testmail.Enabled = blnTest

        OK_Button.Enabled = BlnOK

    End Sub
    ''' <summary>
    ''' Each text handler below reruns the full validation, so the buttons always reflect the
    ''' current contents of the fields.
    ''' </summary>
    Private Sub EmailTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmailTo1.TextChanged
        Feldprüfung()
    End Sub
    Private Sub SmtpServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SmtpServer.TextChanged
        Feldprüfung()
    End Sub
    Private Sub User_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles User.TextChanged
        Feldprüfung()
    End Sub
    Private Sub Passwort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Passwort.TextChanged
        Feldprüfung()
    End Sub
    ''' <summary>
    ''' Builds the switch line in a fixed order, writes it as one line to the chosen file and closes
    ''' the form with DialogResult OK. If the save dialog is cancelled, it returns without writing
    ''' anything.
    ''' </summary>
    Private Sub VerknüpfungErstellen()
        Dim Verknüpfung As String
        Dim Dateiname As String

        ' Makes sure the default folder exists, because it is the fallback initial directory for
        ' the save dialog.
        If Not Directory.Exists(AppData & "Verknüpfungen") Then Directory.CreateDirectory(AppData & "Verknüpfungen")

        ' Dots in the profile name become underscores, and doubled underscores are then collapsed.
        ' For example, "a..b" becomes "a__b" and then "a_b", and the result is used as the
        ' proposed file name.
        Profilname.Text = Replace(Profilname.Text, ".", "_")
        Profilname.Text = ReplaceAll(Profilname.Text, "__", "_", False)

        Dateiname = VerknüpfungDateiname.Text
        ' A file name is already set when an existing shortcut was loaded through
        ' SplitteKommandozeile, and in that case the file is overwritten without a dialog.
        If Dateiname = "" Then
            With SaveFileDialog
                .InitialDirectory = IniLese("Standard", "VerknüpfungInitialDirectory", AppData & "Verknüpfungen", ProgrammIni)
                .FileName = Profilname.Text & ".filelogger"
                .Filter = "FileLogger-Verknüpfungen|*.filelogger"
                .Title = "Verknüpfung speichern"
                ' Both the cancel path and the confirm path call GeheZuArbeitsverzeichnis(""), so
                ' it runs whatever the user chooses.
                If Not .ShowDialog = DialogResult.OK Then
                    GeheZuArbeitsverzeichnis("")
                    Exit Sub
                End If
                GeheZuArbeitsverzeichnis("")
                ' Stores the chosen folder in the program INI file, so the next save dialog opens
                ' there.
                IniSchreibe("Standard", "VerknüpfungInitialDirectory", Path.GetDirectoryName(.FileName), ProgrammIni)
                Dateiname = .FileName
            End With
        End If

        Verknüpfung = ""
        ' When no database was given, the global data source is written instead. The parser later
        ' rejects a line that lacks /db:.
        If Database.Text = "" Then
            Verknüpfung = "/db:" & Global.Database.Datenbank.DataSource
        Else
            Verknüpfung = "/db:" & Database.Text
        End If

        ' Parameter Schreiben
        Verknüpfung = Verknüpfung & " /profil:" & profil.Text
        If ProfilAlternativ.Text <> "" Then Verknüpfung = Verknüpfung & " /profilalternativ:" & ProfilAlternativ.Text

        ' URL switches are written only while the panel is enabled, and each URL only if it is not
        ' blank; each URL switch carries its matching wait value.
        If PanelUrl.Enabled Then
            If Trim(URLVorher.Text) <> "" Then
                Verknüpfung = Verknüpfung & " /urlvorher:" & Trim(URLVorher.Text)
                Verknüpfung = Verknüpfung & " /urlvorherwait:" & URLVorherWait.Value
            End If
            If Trim(URL.Text) <> "" Then
                Verknüpfung = Verknüpfung & " /url:" & Trim(URL.Text)
                Verknüpfung = Verknüpfung & " /urlwait:" & URLWait.Value
            End If
            If Trim(URL2.Text) <> "" Then
                Verknüpfung = Verknüpfung & " /url2:" & Trim(URL2.Text)
                Verknüpfung = Verknüpfung & " /url2wait:" & URL2Wait.Value
            End If
        End If

        If USBLaufwerk.Checked Then
            Verknüpfung = Verknüpfung & " /autoopen:" & AutoOpen.Text
        End If
        If Autostart.Checked Then
            Verknüpfung = Verknüpfung & " /autostart"
        End If
        If IgnoreFalse.Checked Then
            Verknüpfung = Verknüpfung & " /ignorefalse"
        End If
        If Killdir.Checked Then
            Verknüpfung = Verknüpfung & " /killdir"
        End If
        If Shutdown.Checked Then
            Verknüpfung = Verknüpfung & " /shutdown:" & ShutdownValue.Value
        End If

        ' Drive and generation switches belong only to profile type 2.
        If profiltyp.Text = 2 Then
            If DirectCopy.Checked Or DirectCopy1.Checked Then Verknüpfung = Verknüpfung & " /directcopy"
            ' Colons are stripped and letters uppercased, then spaces become underscores for the
            ' switch. For example, "e: f:" becomes "E F" in the field and "/drives:E_F" in the
            ' line, and the parser turns the underscores back into spaces.
            Drives.Text = UCase(Trim(Replace(Drives.Text, ":", "")))
            If Drives.Text <> "" Then
                Verknüpfung = Verknüpfung & " /drives:" & Replace(Drives.Text, " ", "_")
            End If
            If DriveAround.Checked Then
                Verknüpfung = Verknüpfung & " /drivearound"
            End If
            ' The generation block is written when more than one generation is kept or the full-HD
            ' option is on. The suffix is always included in that block, even when empty, and
            ' /generationumbenennen is written only together with /suffixisroot.
            If Generationen.Value > 1 Or generationenfullhd.Checked Then
                Verknüpfung = Verknüpfung & " /generation:" & Generationen.Value
                If generationenfullhd.Checked Then
                    Verknüpfung = Verknüpfung & " /generationenfullhd"
                    Verknüpfung = Verknüpfung & " /generationenfullhdreserve:" & generationenfullhdreserve.Value
                End If
                Verknüpfung = Verknüpfung & " /generationsuffix:" & GenerationPräfix.Text
                If SuffixIsRoot.Checked Then
                    Verknüpfung = Verknüpfung & " /suffixisroot"
                    If GenerationUmbenennen.Checked Then
                        Verknüpfung = Verknüpfung & " /generationumbenennen"
                    End If
                End If
            End If
        End If

        If Timer.Checked = True Then
            ' The time is written as HH_mm, so 07:30 becomes "07_30", which the parser splits on
            ' "_". The weekday switches carry Boolean text that the parser reads back with CBool.
            Verknüpfung = Verknüpfung & " /timer:" & Format(Zeit.Value, "HH_mm")
            Verknüpfung = Verknüpfung & " /timermo:" & TimerMo.Checked
            Verknüpfung = Verknüpfung & " /timerdi:" & TimerDi.Checked
            Verknüpfung = Verknüpfung & " /timermi:" & TimerMi.Checked
            Verknüpfung = Verknüpfung & " /timerdo:" & TimerDo.Checked
            Verknüpfung = Verknüpfung & " /timerfr:" & TimerFr.Checked
            Verknüpfung = Verknüpfung & " /timersa:" & TimerSa.Checked
            Verknüpfung = Verknüpfung & " /timerso:" & TimerSo.Checked
            Verknüpfung = Verknüpfung & " /timerwait:" & TimerWait.Value
        End If

        If Email.Checked = True Then
            Verknüpfung = Verknüpfung & " /emailto1:" & EmailTo1.Text
            If Trim(EmailTo2.Text) <> "" Then Verknüpfung = Verknüpfung & " /emailto2:" & EmailTo2.Text
            If EmailTo2Error.Checked Then Verknüpfung = Verknüpfung & " /emailto2error"
            If SmtpServer.Text <> "" Then Verknüpfung = Verknüpfung & " /smtpserver:" & SmtpServer.Text
            If User.Text <> "" Then Verknüpfung = Verknüpfung & " /user:" & User.Text
            ' The password is written only in the form returned by Verschlüsseln with myGUID, and
            ' the parser passes it through Entschlüsseln with the same myGUID.
            If Passwort.Text <> "" Then Verknüpfung = Verknüpfung & " /passwort:" & Verschlüsseln(myGUID, Passwort.Text)
            If AnhangLogfile.Checked Then Verknüpfung = Verknüpfung & " /sendlogfile"
            If FehlerLogSeparat.Checked Then Verknüpfung = Verknüpfung & " /senderrorlog"
            ' The log size is written only together with /sendlogfile, under the same checkbox
            ' condition.
            If AnhangLogfile.Checked Then Verknüpfung = Verknüpfung & " /logfilesize:" & LogfileSize.Value
        End If

        If Freespace.Checked Then
            Verknüpfung = Verknüpfung & " /freespace:" & FreespaceValue.Value
        End If

        ' Output mode creates or replaces the file. PrintLine adds a line break, which the parser
        ' strips again, and FileClose with no arguments closes every file opened with FileOpen.
        FileOpen(1, Dateiname, OpenMode.Output)
        PrintLine(1, Verknüpfung)
        FileClose()

        ' The existence check looks for "fls.exe" relative to the current directory, while the
        ' launch uses the startup folder.
        If File.Exists("fls.exe") And GetProcess("fls", False, False) = 0 Then Shell(Path.Combine(Application.StartupPath, "fls.exe"), AppWinStyle.MinimizedFocus, False, -1)
        ' DialogResult is set before Close, so the caller of the dialog sees OK.
        DialogResult = DialogResult.OK

        PrüfeSystray()

        Me.Close()

    End Sub
    ''' <summary>
    ''' Reads SystrayAutostart from the program INI (default True) and then either writes the
    ''' startup-folder path of FLS.exe under the FileLoggerSystray value in the current user's Run
    ''' key or sets that value to an empty string. Any registry exception is swallowed. The launch
    ''' check below runs in every case.
    ''' </summary>
    Public Sub PrüfeSystray()

        Dim Reg As String
        ' The registry gets the full path from the startup folder, while the launch below checks
        ' for "fls.exe" in the current directory.
        Dim Command As String = Backslash(Application.StartupPath, False, False, False) & "FLS.exe"

        Try
            Reg = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"
            If IniLese("Standard", "SystrayAutostart", True, ProgrammIni) Then
                ' Exit Try skips only the registry write when the executable is missing; the
                ' launch line after the block is still reached.
                If Not File.Exists(Command) Then Exit Try
                My.Computer.Registry.SetValue(Reg, "FileLoggerSystray", Command)
            Else
                ' Autostart is switched off by writing an empty string, not by deleting the value.
                My.Computer.Registry.SetValue(Reg, "FileLoggerSystray", "")
            End If
        Catch ex As Exception

        End Try
        If GetProcess("fls", False, False) = 0 AndAlso File.Exists("fls.exe") Then Shell(Path.Combine(Application.StartupPath, "fls.exe"), AppWinStyle.MinimizedFocus, False, -1)

    End Sub
    ''' <summary>
    ''' Option clicks call Anzeige so it can run again with the new control state.
    ''' </summary>
    Private Sub Freespace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Freespace.Click
        Anzeige()
    End Sub
    Private Sub Drives_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Drives.TextChanged
        Feldprüfung()
    End Sub
    Private Sub GenerationPräfix_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GenerationPräfix.TextChanged
        Feldprüfung()
    End Sub
    ''' <summary>
    ''' The generation count also feeds the prefix rule in Feldprüfung, so this handler runs both
    ''' Anzeige and Feldprüfung.
    ''' </summary>
    Private Sub Generationen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Generationen.ValueChanged
        Anzeige()
        Feldprüfung()
    End Sub
    Private Sub AnhangLogfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnhangLogfile.Click
        Anzeige()
    End Sub
    Private Sub Shutdown_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Shutdown.CheckedChanged
        Anzeige()
    End Sub
    ''' <summary>
    ''' wenn Kommandos leer ist wird er aus den Kommandozeilenparametern ermittelt
    ''' </summary>
    ''' <returns>True oder False</returns>
    Public Function SplitteKommandozeile(Optional ByVal Kommandos As String = "", Optional ByVal Dateiname As String = "") As Boolean

        ' Parameter lesen
        Dim Driveletter As Integer
        Dim Drive As String
        Dim Parameter() As String
        Dim Zeile As String

        ' Codes 67 to 90 are the ASCII letters C to Z, and Laufwerke is indexed by letter code.
        ' After existing drives are marked, the first unused letter becomes the default auto-open
        ' drive. For example, with C, D and E present, "F:" is selected.
        For Driveletter = 67 To 90
            Laufwerke(Driveletter) = False
        Next
        For Each Drive In Environment.GetLogicalDrives
            ' GetLogicalDrives returns roots such as "C:\", so the first character gives the
            ' letter. A and B may be marked too, but the loops ignore them.
            Laufwerke(Asc(Drive.Substring(0, 1))) = True
        Next
        For Driveletter = 67 To 90
            If Laufwerke(Driveletter) = False Then
                AutoOpen.SelectedItem = Chr(Driveletter) & ":"
                Exit For
            End If
        Next

        ' Defaults are set before parsing, so any switch missing from the line leaves its control
        ' at these values.
        LogfileSize.Value = 2048
        GenerationPräfix.Text = "Sicherung"
        TimerWait.Value = 6
        FreespaceValue.Value = 10
        LogfileSize.Value = 2048

        ' Source order: an explicit string wins, then a file name (remembered so a later save
        ' overwrites it), then the process command line. If the chosen text names an existing
        ' file, that file's contents become the switch line.
        If Kommandos = "" Then
            If Dateiname = "" Then
                Kommandos = HoleKommandozeile()
            Else
                VerknüpfungDateiname.Text = Dateiname
                Kommandos = Dateiname
            End If
            If File.Exists(Kommandos) Then
                Kommandos = Dallemex.MyIO.FileInput(Kommandos)
            End If
        End If

        If Kommandos <> "" Then
            Try
                ' The leading space lets the first switch split like the others. For example,
                ' "/db:x /profil:3" becomes " /db:x /profil:3" and then "", "db:x" and "profil:3",
                ' and the empty piece is skipped by the Trim test.
                Kommandos = " " & Kommandos
                Kommandos = Replace(Kommandos, vbNewLine, "")
                ' GenerationenAnlegen is ticked whenever any switch text is present, whatever
                ' switches follow.
                GenerationenAnlegen.Checked = True
                ' Aufsplitten der Kommandozeilenparameter
                Parameter = Split(Kommandos, " /")
                ' Parameter steht für den einzelnen Parameter
                For Each Zeile In Parameter
                    If Trim(Zeile) <> "" Then
                        If LCase(Zeile).StartsWith("db:") Then
                            ' Only the prefix test is lowercased; the value keeps its case. Each
                            ' Substring offset equals its prefix length, for example 3 for "db:".
                            Database.Text = Zeile.Substring(3)
                            If Not File.Exists(Database.Text) Then
                                ' A database path that does not exist ends the whole application
                                ' after the message, rather than returning False.
                                Meldung.Msg("Das Profil kann nicht bearbeitet werden, folgende Dateien konnte nicht gefunden werden:##" & Zeile.Substring(3) & "##oder##" & Database.Text, Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                                End
                            End If
                        ElseIf LCase(Zeile).StartsWith("profilname:") Then
                            Profilname.Text = Zeile.Substring(11)
                        ElseIf LCase(Zeile).StartsWith("profil:") Then
                            profil.Text = Zeile.Substring(7)
                        ElseIf LCase(Zeile).StartsWith("profilalternativ:") Then
                            ProfilAlternativ.Text = Zeile.Substring(17)
                        ElseIf LCase(Zeile).StartsWith("autoopen:") Then
                            USBLaufwerk.Checked = True
                            AutoOpen.SelectedItem = Zeile.Substring(9)
                        ElseIf LCase(Zeile).StartsWith("urlvorher:") Then
                            URLVorher.Text = Zeile.Substring(10)
                        ElseIf LCase(Zeile).StartsWith("urlvorherwait:") Then
                            URLVorherWait.Value = CInt(Zeile.Substring(14))
                        ElseIf LCase(Zeile).StartsWith("url:") Then
                            URL.Text = Zeile.Substring(4)
                        ElseIf LCase(Zeile).StartsWith("urlwait:") Then
                            URLWait.Value = CInt(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("url2:") Then
                            URL2.Text = Zeile.Substring(5)
                        ElseIf LCase(Zeile).StartsWith("url2wait:") Then
                            URL2Wait.Value = CInt(Zeile.Substring(9))
                        ElseIf LCase(Zeile).StartsWith("autostart") Then
                            Autostart.Checked = True
                        ElseIf LCase(Zeile).StartsWith("ignorefalse") Then
                            IgnoreFalse.Checked = True
                        ElseIf LCase(Zeile).StartsWith("killdir") Then
                            Killdir.Checked = True
                        ElseIf LCase(Zeile).StartsWith("shutdown:") Then
                            Shutdown.Checked = True
                            ShutdownValue.Value = CInt(Zeile.Substring(9))
                        ElseIf LCase(Zeile).StartsWith("directcopy") Then
                            DirectCopy.Checked = True
                            DirectCopy1.Checked = True
                        ElseIf LCase(Zeile).StartsWith("drives:") Then
                            Drives.Text = Replace(Zeile.Substring(7), "_", " ")
                        ElseIf LCase(Zeile).StartsWith("drivearound") Then
                            DriveAround.Checked = True
                        ElseIf LCase(Zeile).StartsWith("generation:") Then
                            Generationen.Value = CInt(Zeile.Substring(11))
                        ElseIf LCase(Zeile).StartsWith("generationenfullhdreserve:") Then
                            ' This test must stay before the plain generationenfullhd test,
                            ' because that shorter prefix also matches this switch. Swapped, the
                            ' checkbox would be ticked and the reserve value never read.
                            generationenfullhdreserve.Value = CDec(Zeile.Substring(26))
                        ElseIf LCase(Zeile).StartsWith("generationenfullhd") Then
                            generationenfullhd.Checked = True
                        ElseIf LCase(Zeile).StartsWith("generationsuffix:") Then
                            GenerationPräfix.Text = Zeile.Substring(17)
                        ElseIf LCase(Zeile).StartsWith("suffixisroot") Then
                            SuffixIsRoot.Checked = True
                        ElseIf LCase(Zeile).StartsWith("generationumbenennen") Then
                            GenerationUmbenennen.Checked = True
                        ElseIf LCase(Zeile).StartsWith("timer:") Then
                            Timer.Checked = True
                            Dim Zeitteile() As String = Split(Zeile.Substring(6), "_")
                            ' Only the hour and minute matter; the date is fixed to 1 January of
                            ' the current year. "07_30" yields 7 and 30.
                            Dim Startzeit As New Date(Year(Now), 1, 1, CInt(Zeitteile(0)), CInt(Zeitteile(1)), 0)
                            Zeit.Value = Startzeit
                        ElseIf LCase(Zeile).StartsWith("timermo:") Then
                            TimerMo.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timerdi:") Then
                            TimerDi.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timermi:") Then
                            TimerMi.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timerdo:") Then
                            TimerDo.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timerfr:") Then
                            TimerFr.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timersa:") Then
                            TimerSa.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timerso:") Then
                            TimerSo.Checked = CBool(Zeile.Substring(8))
                        ElseIf LCase(Zeile).StartsWith("timerwait:") Then
                            TimerWait.Value = CLng(Zeile.Substring(10))
                        ElseIf LCase(Zeile).StartsWith("emailto1:") Then
                            Email.Checked = True
                            EmailTo1.Text = Zeile.Substring(9)
                        ElseIf LCase(Zeile).StartsWith("emailto2:") Then
                            EmailTo2.Text = Zeile.Substring(9)
                        ElseIf LCase(Zeile).StartsWith("emailto2error") Then
                            EmailTo2Error.Checked = True
                        ElseIf LCase(Zeile).StartsWith("smtpserver:") Then
                            SmtpServer.Text = Zeile.Substring(11)
                            ' A stored SMTP server also ticks smptmail, so the SMTP choice is
                            ' restored along with the address.
                            smptmail.Checked = True
                        ElseIf LCase(Zeile).StartsWith("user:") Then
                            User.Text = Zeile.Substring(5)
                        ElseIf LCase(Zeile).StartsWith("passwort:") Then
                            Passwort.Text = Entschlüsseln(myGUID, Zeile.Substring(9))
                        ElseIf LCase(Zeile).StartsWith("sendlogfile") Then
                            AnhangLogfile.Checked = True
                        ElseIf LCase(Zeile).StartsWith("senderrorlog") Then
                            FehlerLogSeparat.Checked = True
                        ElseIf LCase(Zeile).StartsWith("freespace:") Then
                            Freespace.Checked = True
                            FreespaceValue.Value = CInt(Zeile.Substring(10))
                        ElseIf LCase(Zeile).StartsWith("logfilesize:") Then
                            LogfileSize.Value = CLng(Zeile.Substring(12))
                        End If
                    End If
                Next
            Catch ex As Exception
                ' A failed conversion, such as CInt on non-numeric text or a timer value without
                ' "_", aborts parsing with this message. Controls set before the failure keep
                ' their new values.
                Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Fehler bei Übergabe der Befehlszeilenparameter.", "", False, "", False)
                Return False
            End Try
            ' Even after a clean parse, /db: is required, and a profile value equal to 0 is
            ' rejected.
            If Database.Text = "" Then
                Meldung.Msg("In der Befehlszeile muss der Parameter /db: mit dem Datenbanknamen angegeben werden.", Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Return False
            End If
            If profil.Text = 0 Then
                Meldung.Msg("In der Befehlszeile muss der Parameter /profil: mit dem Namen des Profils angegeben werden.", Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Return False
            End If
        Else
            ' Reached when the string, the file and the command line all yielded nothing.
            Meldung.Msg("Es wurden keine Befehlszeilenparameter übergeben", Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            Return False

        End If
        Return True

    End Function
    Private Sub USBLaufwerk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles USBLaufwerk.Click
        Anzeige()
    End Sub
    Private Sub Autostart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Autostart.Click
        ' Enabling autostart shows the warning and enables the URL panel. Disabling it clears both
        ' direct-copy boxes.
        If Autostart.Checked Then
            Meldung.Msg("Eine Autostart-Synchronisation läuft vollautomatisch, sozusagen unbeaufsichtigt. Dateien der einen Seite können ggf. unbeabsichtig gelöscht werden, wenn diese auf der anderen Seite nicht mehr vorhanden sind.", Meldung.Stil.Frage, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Wichtiger Hinweis", "", False, "", False)
            PanelUrl.Enabled = True
        Else
            DirectCopy.Checked = False
            DirectCopy1.Checked = False
        End If
        Anzeige()
    End Sub
    Private Sub DirectCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirectCopy.Click
        ' The two direct-copy checkboxes mirror each other. The writer emits /directcopy if either
        ' is ticked, and the parser ticks both.
        DirectCopy1.Checked = DirectCopy.Checked
    End Sub
    Private Sub DirectCopy1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirectCopy1.Click
        DirectCopy.Checked = DirectCopy1.Checked
    End Sub
    Private Sub Autostart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Autostart.CheckedChanged

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Sets the link's target and opens it with Process.Start; any failure to start is ignored.
        LinkLabel1.Links(0).LinkData = "www.produkt-hilfe.example/Oft_gestellte_Fragen/Passworte_speichern.htm"
        Try
            System.Diagnostics.Process.Start(CStr(e.Link.LinkData))
        Catch ex As Exception

        End Try
    End Sub
End Class
