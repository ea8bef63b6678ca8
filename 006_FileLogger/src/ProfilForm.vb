' Edits one synchronization profile row and writes it back. Load takes the profile id from
' MyProfilId, and HoleDaten fills the controls from the database and ends in Anzeige. Anzeige is
' run again after almost every edit: it recomputes which controls are enabled, then calls
' Feldprüfung, whose result drives the OK button. OK optionally runs TestTransfer, which logs in
' through the shared SecureFTPConnection, uploads a test archive and script, and checks the
' script's web response. Speichern then normalizes the fields, writes them with one UPDATE, and
' refreshes the main tree node, autocomplete lists and ini entries.
Imports Dallemex
Imports Database

Public Class ProfilForm
    ''' <summary>
    ''' Key of the edited row; every query in this form filters on it, so it must be set before
    ''' HoleDaten runs.
    ''' </summary>
    Private profil_id As Long

    ''' <summary>
    ''' Numeric sync type read from the row. Anzeige tests it for 3 and 5, SynchrontypFtp_Click sets
    ''' 3 or 2, and Speichern writes it back and uses 1, 3, 4 or 5 to decide whether a folder change
    ''' needs a reset.
    ''' </summary>
    Private MySynchronTyp As Integer
    ''' <summary>
    ''' Baseline source and target folders captured at the end of HoleDaten; Speichern compares
    ''' against them, and an empty baseline never triggers the reset warning.
    ''' </summary>
    Private QuellordnerAlt As String = ""
    Private ZielordnerAlt As String = ""

    ''' <summary>
    ''' False until the first Activated event. quellordner_Enter checks it so the folder browser
    ''' does not pop up while the form is still being filled.
    ''' </summary>
    Private Formstart As Boolean
    ''' <summary>
    ''' One provider serves all validated fields; Feldprüfung clears every field's message before
    ''' re-checking.
    ''' </summary>
    Private Fehler As New ErrorProvider

    Private Sub Profile_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires every time the window regains focus; the flag limits the first-display
        ' work to a single run.
        If Me.Formstart = False Then
            Me.Formstart = True
            Anzeige()
            Profilname.Focus()
        End If
    End Sub

    Private Sub Profile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset here so the Activated handler treats the coming display as the first one.
        Me.Formstart = False
        Dallemex.Formular.Zentrieren(Me)

        ' The id must be copied before HoleDaten, whose SELECT and UPDATE use it.
        Me.profil_id = MyProfilId
        HoleDaten()

        ' Lists are keyed by the caption, which HoleDaten has already set to "FastSynch" for that
        ' profile, so that profile keeps its own suggestion lists.
        Dallemex.AutoComplete.Holen(Me.Text, Me.FtpHost)
        Dallemex.AutoComplete.Holen(Me.Text, Me.Profilname)
        Dallemex.AutoComplete.Holen(Me.Text, Me.Quellordner)
        Dallemex.AutoComplete.Holen(Me.Text, Me.Zielordner)
        Dallemex.AutoComplete.Holen(Me.Text, Me.ignorieren)
        Dallemex.AutoComplete.Holen(Me.Text, Me.FtpUser)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim Freigabe As Boolean = True
        ' The upload test runs only when packing is on. TestTransfer stays True when the user
        ' declines the test, so saving still proceeds.
        If Me.FtpPacken.Checked Then Freigabe = TestTransfer()
        If Freigabe = True Then
            If Speichern() = True Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                ' Speichern has already turned the ignore list's line breaks into ';' before it
                ' can return False, so they are turned back into lines for further editing.
                Me.ignorieren.Text = MyStrings.ReplaceAll(Me.ignorieren.Text, ";", vbNewLine, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs an unpack test against the server: it uploads a packed dummy file and a script,
    ''' requests the script through ProjektUrl plus the target folder, and removes both files.
    ''' Returns False on login failure, an exception, or a page without the success text, and True
    ''' when the test succeeds or is declined.
    ''' </summary>
    Function TestTransfer() As Boolean
        TestTransfer = True
        Dim WebTest As New HttpBrowser
        Dim TestProjektUrl As String = ""

        Const EntpacketTest As String = "entpacken"
        ' The remote script name combines the prefix, the value of UnixZeit(Nothing) and ".php";
        ' the same name is used for upload, the HTTP request and deletion.
        Dim TestDatei As String = EntpacketTest & UnixZeit(Nothing) & ".php"

        ProjektUrl.Text = MyStrings.Backslash(Trim(Me.ProjektUrl.Text), True, False, False)
        If Me.ProjektUrl.Text <> "" Then
            If Not LCase(Me.ProjektUrl.Text).StartsWith("http") Then
                Me.ProjektUrl.Text = "http://" & Me.ProjektUrl.Text
            End If
            Me.ProjektUrl.Text = MyStrings.Backslash(Me.ProjektUrl.Text, True, False, False)
        End If


        ' Only the Ja answer starts the test; any other answer returns the initial True.
        If Meldung.Msg("Möchten Sie testen, ob die Dateien auf dem FTP-Server entpackt werden können?", Meldung.Stil.Frage, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "Sie versenden die Dateien als Paket", "", False, "", False) = Meldung.Ergebnis.Ja Then
            'Entpacken testen

            If FtpLogin() = True Then

                'Dateilist senden
                'nachdem die Datei geentpackt wurde, ist die zip.ok datei nicht mehr da
                'und siehe damit nicht in der Ordnerliste!
                'deshalb wird eine Dummy erstellt
                FileOpen(1, AppData & "Temp\zip.ok", OpenMode.Output)
                FileClose()

                ' Writes the embedded entpacken resource as entpacken.php; it is uploaded from
                ' AppData Temp below.
                WriteRessource(My.Resources.entpacken, "entpacken.php")

                Dim List As New ArrayList
                List.Add(AppData & "Temp\zip.ok")
                ' DateiListeZippen packs the dummy file; its result is picked up as
                ' Temp\file.zip.gz or Temp\file.zip.
                DateiListeZippen(List, Me.FtpZippen.Checked)

                Dim DateiName As String = AppData & "Temp\file.zip.gz"
                ' Prefers the .gz archive and falls back to the plain zip when none was produced.
                If System.IO.File.Exists(DateiName) = False Then DateiName = AppData & "Temp\file.zip"

                Dim ZielDirectoryList() As String
                ' Creates each level of the target path in turn. For "a/b/c/" it creates "a", then
                ' "a/b", then "a/b/c". Empty segments from leading or doubled slashes are skipped,
                ' and errors are swallowed so an already present level does not stop the loop.
                ZielDirectoryList = Split(MyStrings.Backslash(Me.Zielordner.Text, True, False, False), "/")
                Dim Zielverlauf As String = ""
                For Each Directory As String In ZielDirectoryList
                    If Directory <> "" Then
                        Zielverlauf &= Directory
                        Try
                            SecureFTPConnection.CreateDirectory(Zielverlauf)
                        Catch ex As Exception

                        End Try

                        Zielverlauf &= "/"
                    End If
                Next

                ' Upload, web check and cleanup share this Try; the Finally disposes the browser
                ' and closes the FTP connection on every path.
                Try
                SecureFTPConnection.UploadFile(DateiName, MyStrings.Backslash(Me.Zielordner.Text, True, False, False) & System.IO.Path.GetFileName(DateiName))
                SecureFTPConnection.UploadFile(AppData & "Temp\" & "entpacken.php", MyStrings.Backslash(Me.Zielordner.Text, True, False, False) & TestDatei)
                WebTest = New HttpBrowser
                TestProjektUrl = Me.ProjektUrl.Text & MyStrings.Backslash(Me.Zielordner.Text, True, False, False) & TestDatei
                TestProjektUrl = Replace(TestProjektUrl, "./", "")
                WebTest.Navigate(TestProjektUrl)

                ' Busy-waits while pumping messages through Doevent until the page is fully
                ' loaded; there is no time limit.
                While WebTest.ReadyState <> WebBrowserReadyState.Complete
                    Doevent(0)
                End While

                'aufräuuen
                Try
                    ' Both remote files are deleted before the response is judged, because
                    ' DocumentText is already loaded. Each delete fails independently and
                    ' silently.
                    SecureFTPConnection.DeleteFile(MyStrings.Backslash(Me.Zielordner.Text, True, False, False) & System.IO.Path.GetFileName(DateiName))
                Catch ex As Exception
                End Try


                Try
                    SecureFTPConnection.DeleteFile(MyStrings.Backslash(Me.Zielordner.Text, True, False, False) & TestDatei)
                Catch ex As Exception
                End Try

                ' Success is decided only by the marker text in the page the script returns.
                If WebTest.DocumentText.Contains("Entpacken erfolgreich") = False Then
                    Try
                        Meldung.Msg("Das Entpacken der Dateien auf dem FTP-Server ist fehlgeschlagen.##" & _
                     "Die URL: " & WebTest.Url.ToString & " ist möglicherweise ungültig.##" & _
                     "Lesen die folgenden Informationen.", Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    Catch ex As Exception
                    End Try
                    ' Opens the help page on unpacking problems in the default handler.
                    MyRuntimes.Autostart("https://www.help.example/Oft_gestellte_Fragen/Entpacken_von_Dateien_auf_einem_FTP-Server.htm")
                    TestTransfer = False
                Else
                    Meldung.Msg("Das Entpacken war erfolgreich", Meldung.Stil.Information, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                End If

                Catch ex As Exception
                    Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                    TestTransfer = False
                Finally
                WebTest.Dispose()

                FtpLogout()
                End Try
            Else
                ' A failed or cancelled login also blocks saving.
                TestTransfer = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Copies the form's credentials into the shared myFtp* fields and SFTP, asks for missing data,
    ''' then opens a fresh connection. Returns False on cancel or on a connect error.
    ''' </summary>
    Private Function FtpLogin() As Boolean
        Dim TryCount As Integer = 0

        myFtpHost = Me.FtpHost.Text
        myFtpUser = Me.FtpUser.Text
        myFtpPasswort = Me.FtpPasswort.Text
        SFTP = Me.SFTPModus.Checked
        ' And binds tighter than Or, so the dialog appears when host or user is empty, or when the
        ' password is empty and the user is not "anonymous". For example user "anonymous" with an
        ' empty password connects without the dialog.
        If myFtpHost = "" Or myFtpUser = "" Or myFtpPasswort = "" AndAlso Not LCase(myFtpUser) = "anonymous" Then
            Login.FtpHost.Text = myFtpHost
            Login.FtpUser.Text = myFtpUser
            Login.FtpPasswort.Text = myFtpPasswort
            If Login.ShowDialog = DialogResult.Cancel Then
                ' Global flag that reports the user's cancel to the rest of the program.
                Abbruch = True
                Return False
            End If
        End If

        ' Closes any earlier session before the connection settings are changed.
        FtpLogout()

        'verbinden
        Try
            SecureFTPConnection.ServerAddress = myFtpHost
            SecureFTPConnection.UserName = myFtpUser
            SecureFTPConnection.Password = myFtpPasswort
            ' The port as the transfers use it (FCopy: in active mode only).
            If FtpConnectmodeActiv.Checked Then SecureFTPConnection.ServerPort = Me.FtpPort.Text
            ' The timeout is fixed here at 15000 and does not use the FtpTimeout field.
            SecureFTPConnection.Timeout = 15000
            SecureFTPConnection.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
            SecureFTPConnection.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY

            SecureFTPConnection.DeleteOnFailure = True
            ' Sends commands as ISO-8859-1, so umlauts in paths go out as single bytes.
            SecureFTPConnection.CommandEncoding = System.Text.Encoding.GetEncoding("ISO-8859-1")
            If SFTP = True Then
                SecureFTPConnection.Protocol = EnterpriseDT.Net.Ftp.FileTransferProtocol.SFTP
            Else
                SecureFTPConnection.Protocol = EnterpriseDT.Net.Ftp.FileTransferProtocol.FTP
            End If
            SecureFTPConnection.Connect()

            FtpLogin = True
        Catch ex As Exception
            ' Shows the library's error text, drops the half-open connection and reports False.
            Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "Login nicht möglich", "", False, "", False)
            FtpLogout()
            FtpLogin = False
        End Try
    End Function

    ''' <summary>
    ''' Ignores any error from Close and always returns True, so it can be called whether or not a
    ''' connection is open.
    ''' </summary>
    Private Function FtpLogout()
        Try
            SecureFTPConnection.Close()
        Catch ex As Exception

        End Try
        Return True
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'wenn die Programmeinstellungen geändert wurden
        'wird hier gespeichert
        If Me.Profilname.Text = "FastSynch" And Me.OK_Button.Enabled = True Then
            Speichern()
        End If
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recomputes control states from the current checkboxes and MySynchronTyp, then validates. It
    ''' must run after every change that affects validity, as the KeyUp and Click handlers below do.
    ''' </summary>
    Private Sub Anzeige()
        If SynchrontypFtp.Checked = True Then
            OrdnerDialogRechts.Visible = False
            ordnerabsolut.Checked = False
            ordnerabsolut.Enabled = False
        Else
            OrdnerDialogRechts.Visible = True
            ordnerabsolut.Enabled = True
        End If
        ' The zip options only apply to type 3, the value SynchrontypFtp_Click sets for FTP.
        Me.ZipPanel.Enabled = Me.MySynchronTyp = 3
        Me.FtpZippen.Enabled = Me.FtpPacken.Checked

        ' Packed transfers are always binary, so the transfer-type choice is forced and locked.
        If Me.FtpPacken.Checked = True Then Me.FtpTransfertypBinary.Checked = True
        Me.GroupBoxTransfertyp.Enabled = Not Me.FtpPacken.Checked

        ' Type 5 allows neither recursion nor file-date settings.
        If MySynchronTyp = 5 Then
            rekursiv.Enabled = False
            FtpSetDatePanel.Enabled = False
        Else
            rekursiv.Enabled = True
            FtpSetDatePanel.Enabled = True
        End If

        ' Ports einstellen
        FtpPort.Enabled = FtpConnectmodeActiv.Checked
        LabelPort.Enabled = FtpConnectmodeActiv.Checked

        ' Steuerungselement aktivieren und deaktivieren
        Me.OK_Button.Enabled = Feldprüfung()
    End Sub

    ''' <summary>
    ''' Checks every field and sets an error icon on each invalid one. All checks run, so several
    ''' fields can be flagged at once. When two checks fail on the same control, the later SetError
    ''' message replaces the earlier one.
    ''' </summary>
    Private Function Feldprüfung() As Boolean
        Dim Freigabe As Boolean = True

        ' Fehler rücksetzen
        Fehler.SetError(Profilname, "")
        Fehler.SetError(Quellordner, "")
        Fehler.SetError(Zielordner, "")
        Fehler.SetError(FtpHost, "")
        Fehler.SetError(FtpUser, "")
        Fehler.SetError(FtpPort, "")
        Fehler.SetError(FtpTimeout, "")

        ' Profilname prüfen

        If Trim(Profilname.Text) = "" Then
            Fehler.SetIconAlignment(Profilname, ErrorIconAlignment.MiddleLeft)
            Fehler.SetError(Profilname, "Es muss ein Profilname angegeben werden")
            Freigabe = False
        End If

        ' Quellordner Prüfen
        If Trim(Quellordner.Text) = "" Then
            Fehler.SetIconAlignment(Quellordner, ErrorIconAlignment.MiddleLeft)
            Fehler.SetError(Quellordner, "Der Quellordner muss angegeben werden" & vbNewLine & "und es muss sich um einen gültigen Verzeichnisnamen handeln," & vbNewLine & "beginnend mit einem Laufwerksbuchstaben")
            Freigabe = False
        End If

        ' Runs even when the text is empty, so its message can overwrite the one above.
        If Not MyIO.IstOrdner(Trim(Quellordner.Text)) Then
            Fehler.SetIconAlignment(Quellordner, ErrorIconAlignment.MiddleLeft)
            Fehler.SetError(Quellordner, "Beim Quellordner muss es sich um einen gültigen Verzeichnisnamen handeln," & vbNewLine & "beginnend mit einem Laufwerksbuchstaben")
            Freigabe = False
        End If


        If Not SynchrontypFtp.Checked Then

            ' Zielordner prüfen
            If Trim(Zielordner.Text) = "" Then
                Fehler.SetIconAlignment(Zielordner, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(Zielordner, "Der Zielordner muss angegeben werden")
                Freigabe = False
            End If
        End If


        If SynchrontypFtp.Checked Then

            ' Rejects "incoming" anywhere in the FTP path, in any case, for example
            ' "/pub/Incoming/".
            If InStr(LCase(Zielordner.Text), "incoming") > 0 Then
                Fehler.SetIconAlignment(Zielordner, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(Zielordner, "Der Zielordner darf nicht die Zeichenfolge incoming enhalten.")
                Freigabe = False
            End If


            ' InStr returns a position, and any non-zero value counts as True. A colon in second
            ' place means a drive letter, as in "C:/web"; a colon anywhere else gets the general
            ' message.
            If InStr(Zielordner.Text, ":") Then
                If Zielordner.Text.Length > 1 AndAlso Zielordner.Text.Substring(1, 1) = ":" Then
                    Fehler.SetIconAlignment(Zielordner, ErrorIconAlignment.MiddleLeft)
                    Fehler.SetError(Zielordner, "Ein FTP-Ordner darft nicht mit einem Laufwerksbuchstaben beginnen")
                    Freigabe = False
                Else
                    Fehler.SetIconAlignment(Zielordner, ErrorIconAlignment.MiddleLeft)
                    Fehler.SetError(Zielordner, "Ein FTP-Ordner darf keinen Doppelpunkt beinhalten")
                    Freigabe = False
                End If
            End If

            ' FTP Daten prüfen
            If Trim(FtpHost.Text) = "" Then
                Fehler.SetIconAlignment(FtpHost, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(FtpHost, "Der FTP-Host muss angegeben werden.")
                Freigabe = False
            End If

            If Trim(FtpUser.Text) = "" Then
                Fehler.SetIconAlignment(FtpUser, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(FtpUser, "Der Benutzername muss angegeben werden.")
                Freigabe = False
            End If

            ' An empty port fails both this test and the next; the second message is the one
            ' shown.
            If Not IsNumeric(FtpPort.Text) Then
                Fehler.SetIconAlignment(FtpPort, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(FtpPort, "Der FTP-Port muss numerisch sein.")
                Freigabe = False
            End If

            If Trim(FtpPort.Text) = "" Then
                Fehler.SetIconAlignment(FtpPort, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(FtpPort, "Der FTP-Port muss angegeben werden und numerisch sein.")
                Freigabe = False
            End If

            If Not IsNumeric(FtpTimeout.Text) Then
                Fehler.SetIconAlignment(FtpTimeout, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(FtpTimeout, "Die Zeit für den Abbruch der FTP-Aktion muss numerisch sein.")
                Freigabe = False
            End If

            If Trim(FtpTimeout.Text) = "" Then
                Fehler.SetIconAlignment(FtpTimeout, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(FtpTimeout, "Die Zeit für den Abbruch der FTP-Aktion bei Störung" & vbNewLine & "muss angegeben werden und numerisch sein")
                Freigabe = False
            End If

        Else
            ' UNC paths starting with "\\" skip the local existence check.
            If Not Me.Zielordner.Text.StartsWith("\\") Then
                If Not MyIO.IstOrdner(Trim(Zielordner.Text)) Then
                    Fehler.SetIconAlignment(Zielordner, ErrorIconAlignment.MiddleLeft)
                    Fehler.SetError(Zielordner, "Bei Zielordner muss es sich um einen gültigen Verzeichnisnamen handeln," & vbNewLine & "beginnend mit einem Laufwerksbuchstaben")
                    Freigabe = False
                End If
            End If

            ' Without the full folder structure, a normalized target of at most three characters
            ' is refused. For example "D:\" (3) fails, while "D:\Sync" (7) passes.
            If Me.ordnerabsolut.Checked = False And Len(Trim(MyStrings.Backslash(Me.Zielordner.Text, False, False, False))) <= 3 Then
                Fehler.SetIconAlignment(Zielordner, ErrorIconAlignment.MiddleLeft)
                Fehler.SetError(Zielordner, "Wenn nicht die komplette Ordnerstruktur übernommen wird," & vbNewLine & "darf der Zielordner kein Laufwerk bzw. Stammverzeichnis eines Laufwerkes sein.")
                Freigabe = False
            End If
        End If

        ' Fehlerhinweise eventuell einblenden
        If Freigabe Then
            ' The hint label is shown exactly when at least one check failed.
            Fehlerhinweise.Visible = False
        Else
            Fehlerhinweise.Visible = True
        End If

        Return Freigabe
    End Function

    ''' <summary>
    ''' Clears the controls, restores zielordner from zielordner_original, reads the profile row
    ''' into the controls, and sets the layout for the sync type. With On Error Resume Next, a
    ''' failing read or assignment is skipped and the remaining fields still load.
    ''' </summary>
    Private Sub HoleDaten()
        On Error Resume Next

        'altdaten löschen
        Profilname.Text = ""
        Quellordner.Text = ""
        Me.QuellordnerAlt = ""
        Zielordner.Text = ""
        Me.ZielordnerAlt = ""
        ignorieren.Text = ""
        FtpHost.Text = ""
        FtpUser.Text = ""
        FtpPasswort.Text = ""
        FtpPort.Text = ""
        FtpTimeout.Text = ""

        'Profilkonfiguration laden
        Datenbank.DBO()

        ' The two Sql fragments form one UPDATE, run by DBE. It copies the saved original target
        ' back into zielordner before the row is read.
        Datenbank.Sql("UPDATE Profile SET Profile.zielordner = [zielordner_original]")
        Datenbank.Sql("WHERE (((Profile.profil_id)=" & Me.profil_id & ") AND ((Profile.zielordner_original) Is Not Null));")
        Datenbank.DBE()


        ' profil_id selects one row, so a single Read is enough.
        Datenbank.Sql("select * from profile where profil_id=" & Me.profil_id)
        Datenbank.DSO()

        Dim DRow As Jet.OleDb.OleDbDataReader

        Datenbank.Ds.Read()
        DRow = Datenbank.Ds

        Profilname.Text = DRow.Item("profil")
        Quellordner.Text = DRow.Item("quellordner")
        Zielordner.Text = DRow.Item("zielordner")
        rekursiv.Checked = DRow.Item("rekursiv")
        LockDatei.Checked = DRow.Item("LockDatei")
        LockDateiName.Text = DRow.Item("LockDateiName")
        ' ftp_setdate holds one value, so at most one of the three radio buttons ends up checked.
        FtpSetUploadDate.Checked = DRow.Item("ftp_setdate") = FtpSetDateProperties.UploadDate
        FtpSetOriginalDate.Checked = DRow.Item("ftp_setdate") = FtpSetDateProperties.OriginalDate
        FtpSetEqualDate.Checked = DRow.Item("ftp_setdate") = FtpSetDateProperties.EqualDate
        ordnerabsolut.Checked = DRow.Item("ordnerabsolut")
        schreibweise0.Checked = DRow.Item("schreibweise") = Schreibweise.Beibehalten
        schreibweise1.Checked = DRow.Item("schreibweise") = Schreibweise.AllesKlein
        schreibweise2.Checked = DRow.Item("schreibweise") = Schreibweise.AllesGross
        ' The ignore list is stored ';'-separated and shown one entry per line; Speichern reverses
        ' this.
        ignorieren.Text = MyStrings.ReplaceAll(DRow.Item("ignorieren").ToString, ";", vbNewLine)
        Me.ProjektUrl.Text = DRow.Item("projekturl").ToString
        FtpHost.Text = DRow.Item("ftp_host").ToString
        FtpUser.Text = DRow.Item("ftp_user").ToString

        FtpPasswort.Text = DRow.Item("ftp_passwort").ToString
        ' The stored password is encrypted with myGUID; an empty value is left as is.
        If FtpPasswort.Text <> "" Then
            FtpPasswort.Text = MyStrings.Entschlüsseln(myGUID, FtpPasswort.Text)
        End If

        FtpPort.Text = DRow.Item("ftp_port").ToString
        FtpTimeout.Text = DRow.Item("ftp_timeout").ToString
        FtpConnectmodeActiv.Checked = DRow.Item("ftp_connectmode") = FtpProperties.ConnectmodusActiv
        FtpConnectmodePassiv.Checked = DRow.Item("ftp_connectmode") = FtpProperties.ConnectmodusPassiv
        FtpTransfertypAscii.Checked = DRow.Item("ftp_transfertyp") = FtpProperties.ConnectmodusActiv
        FtpTransfertypBinary.Checked = DRow.Item("ftp_transfertyp") = FtpProperties.ConnectmodusPassiv
        SFTPModus.Checked = DRow.Item("sftp")
        FtpLöschen.Checked = DRow.Item("ftp_loeschen")
        FtpPacken.Checked = DRow.Item("ftp_packen")
        FtpZippen.Checked = DRow.Item("ftp_zippen")
        ftp_download_entpacken.Checked = DRow.Item("ftp_download_entpacken")

        Me.MySynchronTyp = DRow.Item("synchrontyp")

        Label2.Text = "Quellordner:"
        Label3.Text = "Zielordner:"

        Dim PanelLeft As Integer
        ' Form width that reveals the FTP panel to the right of Panel3.
        PanelLeft = Me.Panel3.Left + Me.Panel3.Width


        ' The profile named "FastSynch" gets a fixed layout: width 531, the name field locked, and
        ' the FTP box untitled.
        If Profilname.Text <> "FastSynch" Then
            Select Case DRow.Item("synchrontyp")
                ' All three FTP types widen the form and show FtpBox. Only upload lets the delete
                ' option be set; synchronisation and download force it off and disable it.
                Case Is = SynchronTyp.FtpUpload
                    Me.Width = PanelLeft
                    FtpBox.Visible = True
                    SynchrontypFtp.Checked = True
                    FtpLöschen.Enabled = True
                    Label2.Text = "lokaler Quellordner:"
                    Label3.Text = "FTP-Zielordner:"
                Case Is = SynchronTyp.FtpSynchronisation
                    Me.Width = PanelLeft
                    FtpBox.Visible = True
                    SynchrontypFtp.Checked = True
                    FtpLöschen.Checked = False
                    FtpLöschen.Enabled = False
                    Label2.Text = "lokaler Quellordner:"
                    Label3.Text = "FTP-Zielordner:"
                Case Is = SynchronTyp.FtpDownloads
                    Me.Width = PanelLeft
                    FtpBox.Visible = True
                    SynchrontypFtp.Checked = True
                    FtpLöschen.Checked = False
                    FtpLöschen.Enabled = False
                    Label2.Text = "lokaler Zielordner:"
                    Label3.Text = "FTP-Quellordner:"
                Case Else
                    ' Non-FTP types shrink the form to end just after Panel4.
                    Me.Width = Panel4.Left + Panel4.Width + 10
                    FtpBox.Visible = False
                    SynchrontypFtp.Checked = False
            End Select
        Else
            Me.Text = "FastSynch"
            Me.Width = 531
            If Me.MySynchronTyp = SynchronTyp.FtpUpload Then SynchrontypFtp.Checked = True

            FtpBox.Text = ""
            Label1.Enabled = False
            Me.Profilname.Enabled = False

            SynchrontypFtp.Visible = True
            PanelFtp.Enabled = SynchrontypFtp.Checked
        End If


        ' Baselines are taken after loading, so Speichern detects only edits made in this dialog.
        Me.QuellordnerAlt = Me.Quellordner.Text
        Me.ZielordnerAlt = Me.Zielordner.Text
        DRow = Nothing
        Datenbank.DBC()
        ' Re-centers because the width may have changed above.
        Dallemex.Formular.Zentrieren(Me)
        Anzeige()
    End Sub

    Private Sub Quellordner_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quellordner.DoubleClick
        Try
            If Me.Quellordner.Text <> "" Then
                MyRuntimes.Autostart(Me.Quellordner.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub quellordner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quellordner.Enter
        ' During loading the flag is False, so an empty source folder does not open the browser.
        If Me.Formstart Then
            If Trim(Quellordner.Text) = "" Then
                FolderBrowserQuelle()
            End If
        End If
    End Sub

    Private Sub Zielordner_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zielordner.DoubleClick
        Try
            ' Opens only drive-letter paths. And does not short-circuit, so Substring throws for
            ' text shorter than two characters, and the Try absorbs it.
            If Me.Zielordner.Text <> "" And Me.Zielordner.Text.Substring(1, 1) = ":" Then
                MyRuntimes.Autostart(Me.Zielordner.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Zielordner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zielordner.Enter
        ' An FTP target is remote, so no local folder browser is offered.
        If Not SynchrontypFtp.Checked Then
            If Trim(Zielordner.Text) = "" Then
                FolderBrowserZiel()
            End If
        End If
    End Sub

    Private Sub OrdnerDialogLinks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdnerDialogLinks.Click
        FolderBrowserQuelle()
    End Sub
    Sub FolderBrowserQuelle()
        With FolderBrowserDialog
            .Description = "Wählen Sie den Quellordner"
            ' Starts from the last folder stored in the ini under the form caption, or
            ' Arbeitsverzeichnis, and stores the new choice there.
            .SelectedPath = Ini.IniLese(Me.Text, "Quellordner", Arbeitsverzeichnis, ProgrammIni)

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Quellordner.Text = .SelectedPath
                Ini.IniSchreibe(Me.Text, "Quellordner", .SelectedPath, ProgrammIni)
                Me.Quellordner.Focus()
                Me.Quellordner.SelectAll()
                ' Revalidates because the text was set in code, and KeyUp does not fire for that.
                Anzeige()
            End If

        End With
    End Sub

    Private Sub OrdnerDialogRechts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdnerDialogRechts.Click
        If Not SynchrontypFtp.Checked Then FolderBrowserZiel()
    End Sub
    Sub FolderBrowserZiel()
        With FolderBrowserDialog
            .Description = "Wählen Sie den Zielordner"
            ' Same ini handling as the source browser, under the key "Zielordner".
            .SelectedPath = Ini.IniLese(Me.Text, "Zielordner", Arbeitsverzeichnis, ProgrammIni)

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Zielordner.Text = .SelectedPath
                Ini.IniSchreibe(Me.Text, "Zielordner", .SelectedPath, ProgrammIni)
                Me.Zielordner.Focus()
                Me.Zielordner.SelectAll()
                Anzeige()
            End If

        End With
    End Sub

    Private Sub Profilname_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Profilname.KeyUp
        Anzeige()
    End Sub

    Private Sub quellordner_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Quellordner.KeyUp
        Anzeige()
    End Sub

    Private Sub Zielordner_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Zielordner.KeyUp
        Anzeige()
    End Sub

    Private Sub ftp_host_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FtpHost.KeyUp
        ' Clearing the host also clears user and password, so FtpHost_Leave can fill them again
        ' for another host.
        If FtpHost.Text = "" Then
            FtpUser.Text = ""
            FtpPasswort.Text = ""
        End If
        Anzeige()
    End Sub

    Private Sub ftp_user_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FtpUser.KeyUp
        Anzeige()
    End Sub

    Private Sub FtpPasswort_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FtpPasswort.DoubleClick
        ' The password reveal toggle works only when the program's registration lookup returns one
        ' fixed string.
        If LCase(Registrierung.User("FileLogger", myGUID)) = "registriert für max mustermann" Then
            If CStr(Me.FtpPasswort.PasswordChar) = "*" Then
                Me.FtpPasswort.PasswordChar = ""
            Else
                Me.FtpPasswort.PasswordChar = "*"
            End If
        End If
    End Sub

    Private Sub ftp_passwort_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FtpPasswort.KeyUp
        Anzeige()
    End Sub

    Private Sub ftp_port_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FtpPort.KeyUp
        Anzeige()
    End Sub

    Private Sub ftp_timeout_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FtpTimeout.KeyUp
        Anzeige()
    End Sub

    Private Sub ordnerabsolut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ordnerabsolut.Click
        ' Turning off the full folder structure asks for confirmation, except for FastSynch.
        ' Abbrechen re-checks the box before Anzeige runs.
        If ordnerabsolut.Checked = False And Not Me.Profilname.Text = "FastSynch" Then
            If Meldung.Msg("Wenn Sie nicht die komplette Ordnerstruktur übernehmen, müssen Sie darauf achten, dass kein anderes Profil den selben Zielordner verwendet.##" & _
                     "Andernfalls kann es zum Datenverlust kommen, wenn mehrere Profile unabhängig voneinander in das selbe Zielverzeichnis synchronisieren.", Meldung.Stil.Warnung, Meldung.Buttons.Zurück_Abbrechen, Meldung.ButtonDefault.Button1, "Wichtiger Hinweis!", "", False, "", False) = Meldung.Ergebnis.Abbrechen Then
                ordnerabsolut.Checked = True
            End If

        End If
        Anzeige()
    End Sub

    Private Sub FtpHost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FtpHost.Leave
        On Error Resume Next

        ' When only the host is known, the user and decrypted password are copied from the first
        ' profile with the same host. Quotes are doubled for the SQL literal, and Exit While stops
        ' after one row.
        If FtpHost.Text <> "" And FtpUser.Text = "" Then
            Datenbank.DBO()
            Datenbank.Sql("select * from profile where ftp_host='" & Replace(Me.FtpHost.Text, "'", "''") & "'")
            Datenbank.DSO()
            While Datenbank.Ds.Read
                FtpUser.Text = Datenbank.Ds.Item("ftp_user")
                FtpPasswort.Text = MyStrings.Entschlüsseln(myGUID, Datenbank.Ds.Item("ftp_passwort").ToString)
                Exit While
            End While

            Datenbank.DBC()

        End If
    End Sub

    Private Sub Quellordner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quellordner.Leave
        PrüfeTitel()
    End Sub
    Sub PrüfeTitel()
        ' When the name is empty or "Neues Profil", it is taken from the part of the source path
        ' that TextAbschneiden keeps right of ":\".
        If Trim(Quellordner.Text) <> "" And (Profilname.Text = "Neues Profil" Or Trim(Profilname.Text) = "") Then Profilname.Text = MyStrings.TextAbschneiden(Me.Quellordner.Text, ":\", MyStrings.Textbeibehalten.Rechts)
    End Sub

    Private Sub SynchrontypFtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SynchrontypFtp.Click
        ' FTP mode sets type 3. Local mode sets type 2 and forces the full folder structure, which
        ' Feldprüfung needs for short targets.
        PanelFtp.Enabled = SynchrontypFtp.Checked

        If SynchrontypFtp.Checked Then
            MySynchronTyp = 3
        Else
            MySynchronTyp = 2
            ordnerabsolut.Checked = True
        End If
        Anzeige()


    End Sub

    ''' <summary>
    ''' Normalizes the fields, confirms a folder change that resets stored data, writes one UPDATE,
    ''' then resets the entries and refreshes the UI. It returns False only through Exit Function
    ''' after Abbrechen, because a Boolean function defaults to False.
    ''' </summary>
    Function Speichern() As Boolean
        Dim SchreibweiseInhalt As Integer
        Dim ResetConfig As Boolean

        PrüfeTitel()

        'Schreibweise einstellen
        If schreibweise0.Checked Then
            ' Codes 0, 1 and 2 follow the radio button order; if none is checked, the default 0
            ' remains.
            SchreibweiseInhalt = 0
        ElseIf schreibweise1.Checked Then
            SchreibweiseInhalt = 1
        ElseIf schreibweise2.Checked Then
            SchreibweiseInhalt = 2
        End If

        Profilname.Text = Trim(Profilname.Text)
        Quellordner.Text = MyStrings.Backslash(Trim(Quellordner.Text), False, False, False)
        ' FTP targets are normalized with the first flag True, like the project URL; local paths
        ' with False.
        If SynchrontypFtp.Checked Then
            Zielordner.Text = MyStrings.Backslash(Trim(Zielordner.Text), True, False, False)
        Else

            Zielordner.Text = MyStrings.Backslash(Trim(Zielordner.Text), False, False, False)
        End If

        ignorieren.Text = Trim(MyStrings.ReplaceAll(ignorieren.Text, vbNewLine, ";", False))
        Me.ProjektUrl.Text = MyStrings.Backslash(Trim(Me.ProjektUrl.Text), True, False, False)
        If Me.ProjektUrl.Text <> "" Then
            If Not LCase(Me.ProjektUrl.Text).StartsWith("http") Then
                Me.ProjektUrl.Text = "http://" & Me.ProjektUrl.Text
            End If
            Me.ProjektUrl.Text = MyStrings.Backslash(Me.ProjektUrl.Text, True, False, False)
        End If

        FtpHost.Text = (Trim(FtpHost.Text))
        FtpUser.Text = (Trim(FtpUser.Text))
        FtpPasswort.Text = (Trim(FtpPasswort.Text))
        ' The box itself now holds the encrypted text that goes into the SQL; the Abbrechen path
        ' below decrypts it back.
        FtpPasswort.Text = MyStrings.Verschlüsseln(myGUID, FtpPasswort.Text)
        FtpPort.Text = (Trim(FtpPort.Text))
        FtpTimeout.Text = (Trim(FtpTimeout.Text))

        ignorieren.Text = (Trim(ignorieren.Text))
        ' Collapses runs of spaces. For example "a   b" becomes "a b".
        While InStr(ignorieren.Text, "  ") <> 0
            ignorieren.Text = Replace(ignorieren.Text, "  ", " ")
        End While

        ' Daten speichern
        '############################################################

        If Not Profilname.Text = "FastSynch" Then
            ' A reset is needed for types 1, 3, 4 and 5 when a non-empty baseline folder differs
            ' from the new value.
            If (MySynchronTyp = 1 Or MySynchronTyp = 3 Or MySynchronTyp = 5 Or MySynchronTyp = 4) And _
            ((Not QuellordnerAlt = "" And Not QuellordnerAlt = Quellordner.Text) Or (Not ZielordnerAlt = "" And Not ZielordnerAlt = Zielordner.Text)) Then
                If Meldung.Msg("Wenn der Quell- oder Zielordner geändert wird, kann eine gespeicherte Synchronisation nicht mehr genutzt werden.##" & _
                         "Alle Einträge werden zurückgesetzt.", Meldung.Stil.Warnung, Meldung.Buttons.Zurück_Abbrechen, Meldung.ButtonDefault.Button1, "", "", False, "", False) = Meldung.Ergebnis.Abbrechen Then
                    FtpPasswort.Text = MyStrings.Entschlüsseln(myGUID, FtpPasswort.Text)
                    Exit Function
                Else
                    ResetConfig = True
                End If


            End If
        End If


        ' An empty lock name gets the default. Quotes, apostrophes and both slash types become
        ' "_", so `my"lock/x` turns into `my_lock_x`.
        If Trim(LockDateiName.Text) = "" Then
            LockDateiName.Text = "FileLogger.Lock"
        End If
        LockDateiName.Text = MyStrings.ReplaceAll(LockDateiName.Text, ControlChars.Quote, "_", False)
        LockDateiName.Text = MyStrings.ReplaceAll(LockDateiName.Text, "'", "_", False)
        LockDateiName.Text = MyStrings.ReplaceAll(LockDateiName.Text, "/", "_", False)
        LockDateiName.Text = MyStrings.ReplaceAll(LockDateiName.Text, "\", "_", False)


        Datenbank.DBO("")

        ' Each fragment ends with a comma except the ftp_setdate one, which directly precedes
        ' WHERE.
        Datenbank.Sql("update profile set")
        Datenbank.Sql("gesperrt=0,")
        Datenbank.Sql("profil='" & Replace(Profilname.Text, "'", "''") & "',")
        Datenbank.Sql("quellordner='" & Replace(Quellordner.Text, "'", "''") & "',")
        Datenbank.Sql("QuelleIstSystemordner=" & MyIO.IstSystemOrdner(Quellordner.Text) & ",")

        ' An empty target is stored as "./" in both columns. zielordner_original is the copy
        ' HoleDaten restores zielordner from.
        If Trim(Zielordner.Text) = "" Then
            Datenbank.Sql("zielordner='./',")
            Datenbank.Sql("zielordner_original='./',")
        Else
            Datenbank.Sql("zielordner='" & Replace(Trim(Zielordner.Text), "'", "''") & "',")
            Datenbank.Sql("zielordner_original='" & Replace(Trim(Zielordner.Text), "'", "''") & "',")
        End If

        Datenbank.Sql("ZielIstSystemordner=" & MyIO.IstSystemOrdner(Me.Zielordner.Text) & ",")


        Datenbank.Sql("rekursiv=" & CStr(rekursiv.Checked) & ",")
        Datenbank.Sql("LockDatei=" & CStr(LockDatei.Checked) & ",")
        Datenbank.Sql("LockDateiName='" & LockDateiName.Text & "',")

        Datenbank.Sql("ordnerabsolut=" & CStr(ordnerabsolut.Checked) & ",")

        Datenbank.Sql("schreibweise=" & SchreibweiseInhalt & ",")
        ' CheckNullString writes SQL null for empty text.
        Datenbank.Sql("ignorieren=" & Datenbank.CheckNullString(ignorieren.Text, "null") & ",")
        Datenbank.Sql("projekturl=" & Datenbank.CheckNullString(ProjektUrl.Text, "null") & ",")
        Datenbank.Sql("ftp_host=" & Datenbank.CheckNullString(FtpHost.Text, "null") & ",")
        Datenbank.Sql("ftp_user=" & Datenbank.CheckNullString(FtpUser.Text, "null") & ",")
        Datenbank.Sql("ftp_passwort=" & Datenbank.CheckNullString(FtpPasswort.Text, "null") & ",")
        Datenbank.Sql("ftp_port='" & Replace(FtpPort.Text, "'", "''") & "',")
        Datenbank.Sql("ftp_timeout='" & Replace(FtpTimeout.Text, "'", "''") & "',")
        ' Stored codes: connect mode 1 = active and 2 = passive; transfer type 1 = ASCII and 2 =
        ' binary.
        If FtpConnectmodeActiv.Checked Then
            Datenbank.Sql("ftp_connectmode=1,")
        ElseIf FtpConnectmodePassiv.Checked Then
            Datenbank.Sql("ftp_connectmode=2,")
        End If
        If FtpTransfertypAscii.Checked Then
            Datenbank.Sql("ftp_transfertyp=1,")
        ElseIf FtpTransfertypBinary.Checked Then
            Datenbank.Sql("ftp_transfertyp=2,")
        End If
        Datenbank.Sql("synchrontyp=" & Me.MySynchronTyp & ",")
        Datenbank.Sql("sftp=" & CStr(Me.SFTPModus.Checked) & ",")
        Datenbank.Sql("ftp_loeschen=" & FtpLöschen.Checked & ",")
        Datenbank.Sql("ftp_zippen=" & FtpZippen.Checked & ",")
        Datenbank.Sql("ftp_packen=" & FtpPacken.Checked & ",")
        Datenbank.Sql("ftp_download_entpacken =" & CStr(Me.ftp_download_entpacken.Checked) & ",")

        'Einstellungen des Dateidatums
        If Me.FtpSetUploadDate.Checked Then Datenbank.Sql("ftp_setdate=" & FtpSetDateProperties.UploadDate)
        If Me.FtpSetOriginalDate.Checked Then Datenbank.Sql("ftp_setdate=" & FtpSetDateProperties.OriginalDate)
        If Me.FtpSetEqualDate.Checked Then Datenbank.Sql("ftp_setdate=" & FtpSetDateProperties.EqualDate)

        Datenbank.Sql("where profil_id = " & Me.profil_id)
        Datenbank.DBE("", True, True)
        Datenbank.DBC()

        'einträge
        If ResetConfig Then
            ' Runs after the UPDATE: it clears the profile's stored entries, the pool and the file
            ' lists.
            AlleEinträgeLöschen(profil_id, True)
            PoolLöschen()
            AlleDateilisteLeeren()
        End If

        If Profilname.Text <> "FastSynch" Then
            ' Renames the selected node in the main window's profile tree. The selected icon is
            ' the index after the normal one.
            FileLogger.TreeViewProfile.SelectedNode.Text = Profilname.Text
            Dim ProfilIcon As Integer = GetProfilIcon(False, Me.MySynchronTyp, ordnerabsolut.Checked, SchreibweiseInhalt, False)
            FileLogger.TreeViewProfile.SelectedNode.ImageIndex = ProfilIcon
            FileLogger.TreeViewProfile.SelectedNode.SelectedImageIndex = ProfilIcon + 1
        End If

        'Autovervollständigung speichern
        Dallemex.AutoComplete.Speichern(Me.Text, FtpHost)
        Dallemex.AutoComplete.Speichern(Me.Text, Profilname)
        Dallemex.AutoComplete.Speichern(Me.Text, Quellordner)
        Dallemex.AutoComplete.Speichern(Me.Text, Zielordner)
        Dallemex.AutoComplete.Speichern(Me.Text, ignorieren)
        Dallemex.AutoComplete.Speichern(Me.Text, FtpUser)

        ' Quell- und Zielordner speichern
        If Quellordner.Text <> "" Then Ini.IniSchreibe(Me.Text, "Quellordner", Quellordner.Text, ProgrammIni)
        If Zielordner.Text <> "" And Not Me.SynchrontypFtp.Checked Then Ini.IniSchreibe(Me.Text, "Zielordner", Zielordner.Text, ProgrammIni)

        Return True
    End Function

    Private Sub FtpConnectmodeActiv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FtpConnectmodeActiv.Click
        Anzeige()
    End Sub

    Private Sub FtpConnectmodePassiv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FtpConnectmodePassiv.Click
        Anzeige()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' The link data is set at click time, and then the clicked link's data is started.
        LinkLabel1.Links(0).LinkData = "www.help.example/Oft_gestellte_Fragen/Passworte_speichern.htm"
        Try
            System.Diagnostics.Process.Start(CStr(e.Link.LinkData))

        Catch ex As Exception

        End Try
    End Sub


    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        LinkLabel2.Links(0).LinkData = "www.help.example/Oft_gestellte_Fragen/Dateidatum_beim_Upload_beibehalten.htm"
        Try
            System.Diagnostics.Process.Start(CStr(e.Link.LinkData))

        Catch ex As Exception

        End Try
    End Sub

    Private Sub FtpPacken_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FtpPacken.CheckedChanged
        ' Packing changes the zip option and the transfer-type lock, so the states are recomputed.
        Anzeige()
    End Sub

    Private Sub FtpPasswort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FtpPasswort.TextChanged
    End Sub
End Class
