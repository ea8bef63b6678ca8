' Runs one synchronisation pass for the profiles in the profile pool inside a progress dialog. On
' load it reads the synchronisation type and, for FTP types, the connection settings from the
' first pool profile. On first activation it counts the pending bytes and builds the query of
' unsynchronised rows with status 1 to 4. It then takes the FTP path (upload, then FtpDelete, then
' unpacking) or StartFileCopy, which copies and deletes locally; handled rows get synchronisiert
' marked, and the queries filter on synchronisiert=0, so a restart sees only what is left. The
' shared flag Abbruch is set by the Cancel button, by closing the form and by error paths; the
' loops poll it and end early. The Bytes and Anzahl counters feed MeinStatus and DeleteStatus,
' which draw the progress bar and the remaining-time text.
#Region "Imports"

Imports Dallemex
Imports Database
Imports FileLoggerRuntime
Imports EnterpriseDT.Net
Imports EnterpriseDT.Util.Debug
Imports EnterpriseDT.Net.Ftp
Imports System.IO

#End Region

Public Class FCopy

#Region "Initialisierung"

    ''' <summary>
    ''' Query text of pending rows, captured in FCopy_Activated from SqlString and replayed by
    ''' StartFileCopy with Sql(MySqlString).
    ''' </summary>
    Private MySqlString As String
    ''' <summary>
    ''' Synchronisation type read from the first pool profile in FCopy_Load. It chooses between the
    ''' FTP path and StartFileCopy, and in StartFileCopy whether the comparison tables are emptied
    ''' at the end.
    ''' </summary>
    Private mySynchronTyp As Integer

    ''' <summary>
    ''' Guard so the work in FCopy_Activated runs once; Activated fires again each time the form
    ''' regains focus, for example after a message box closes.
    ''' </summary>
    Private Formstart As Boolean

    ''' <summary>
    ''' Total bytes to copy, summed by ZähleBytes; divisor for the progress bar and the remaining
    ''' time in MeinStatus.
    ''' </summary>
    Private BytesGesamt As Long
    ''' <summary>
    ''' Bytes of all finished files; BytesDateiKopiert is added to it after each row in
    ''' StartFileCopy.
    ''' </summary>
    Private BytesGesamtKopiert As Long
    ''' <summary>
    ''' Length of the current file from the database; MeinStatus shows a per-file percentage only
    ''' when this exceeds 10,000,000.
    ''' </summary>
    Private BytesDateiGesamt As Long
    ''' <summary>
    ''' Bytes of the current file done so far. Kopieren raises it per block, the FTP
    ''' BytesTransferred event overwrites it, and StartFileCopy resets it per row.
    ''' </summary>
    Private BytesDateiKopiert As Long

    ''' <summary>
    ''' File count for the "x von y" texts; ZähleBytes sets it for copying, and FtpDelete overwrites
    ''' it with the number of pending deletions.
    ''' </summary>
    Private AnzahlDateienGesamt As Long
    Private AnzahlDateienBearbeitet As Long

    ''' <summary>
    ''' Path of the file currently copied from, on whichever side is the copy source; shown in
    ''' LabelDatei and read again for the time and length passed to IstSynchronisiert.
    ''' </summary>
    Private Quelldatei As String
    ''' <summary>
    ''' Remote path that FtpDelete deletes on the server.
    ''' </summary>
    Private Zieldatei As String

    Private Zielordner As String

    ''' <summary>
    ''' Run start; base for the elapsed seconds, the rate and the remaining time in MeinStatus.
    ''' </summary>
    Private Startzeit As Date
    ''' <summary>
    ''' Fixed midnight base date. Adding the elapsed seconds to it and formatting HH:mm:ss turns the
    ''' elapsed time into a clock-style text.
    ''' </summary>
    Private Startdatum As Date
    ''' <summary>
    ''' Holds bytes per second: MeinStatus divides the bytes done by the elapsed seconds.
    ''' </summary>
    Private KBAktuell As Long

#End Region

    ''' <summary>
    ''' FTP settings, loaded from the profile in FCopy_Load and again on each host change in
    ''' FtpDelete; FtpTimeout already holds milliseconds.
    ''' </summary>
    Private FtpPort As String = ""
    Private FtpTimeout As String = ""
    Private FTPConnectModus As String = ""
    Private FtpTransfertyp As String = ""
    Private FtpLoeschen As String = ""
    Private FtpSetDate As Integer = 0

    Private FtpTouchDateiUpload As Boolean
    ''' <summary>
    ''' Set by TimerFtpLogin_Tick; FtpLogin waits on it between login attempts.
    ''' </summary>
    Private LoginNochmal As Boolean

    ''' <summary>
    ''' Retry counter for FtpDelete. It is reset after every deleted row, so up to three restarts
    ''' are allowed after the last row that went through.
    ''' </summary>
    Private FtpLoop As Long

    ''' <summary>
    ''' Folder of the previous remote deletion. When FtpLöscheDatei sees the folder change, the old
    ''' folder chain is removed; FtpDelete removes the last one after its loop.
    ''' </summary>
    Private FtpOrdnerAlt As String
    Private FtpOrdnerAktuell As String

    ''' <summary>
    ''' Full width of the progress bar in pixels; both status methods scale the bar to it.
    ''' </summary>
    Private statuswidth As Long = 472

    Private Zippen As Boolean
    ''' <summary>
    ''' When True, MeinStatus leaves LabelDatei unchanged.
    ''' </summary>
    Private Packen As Boolean
    ''' <summary>
    ''' When True and EntpackListe has entries, the FTP path unpacks them after the run.
    ''' </summary>
    Private DownloadEntpacken As Boolean


#Region "Cancel"
    ''' <summary>
    ''' Only raises the shared Abbruch flag; the running loops poll it and stop after their current
    ''' step.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Abbruch = True
    End Sub
#End Region


    ''' <summary>
    ''' Resets counters and labels for a new run, then fills BytesGesamt and AnzahlDateienGesamt
    ''' from grouped sums over the pending rows with status 1 to 4. Groups that count as changed or
    ''' new on the left add the source lengths, and those on the right add the target lengths, so
    ''' the total matches the side being copied from; other groups add nothing. Example: a left
    ''' group with summequelle 3,000,000 and anzahl 2, plus a right group with summeziel 500,000 and
    ''' anzahl 1, give 3,500,000 bytes and 3 files.
    ''' </summary>
    Sub ZähleBytes()
        DBO("")

        BytesGesamt = 0
        BytesGesamtKopiert = 0

        AnzahlDateienGesamt = 0
        AnzahlDateienBearbeitet = 0

        Startzeit = Now()
        Startdatum = "1.1.2000 00:00:00"

        'DateiFolder
        LabelOrdner.Text = ""
        LabelDatei.Text = ""
        LabelOrdnerZiel.Text = ""
        LabelVerarbeitet.Text = ""
        LabelZeit.Text = ""

        Sql("SELECT Quelldateien.synchronstatus_aktuell, Sum(Quelldateien.quelldatei_länge) AS SummeQuelle, Sum(Quelldateien.zieldatei_länge) AS SummeZiel, Count(Quelldateien.datei_id) AS Anzahl")
        Sql("FROM Quelldateien")
        Sql("where (synchronstatus_aktuell=" & 3)
        Sql("or synchronstatus_aktuell=" & 4)
        Sql("or synchronstatus_aktuell=" & 1)
        Sql("or synchronstatus_aktuell=" & 2 & ")")
        Sql("and synchronisiert=0")
        Sql("GROUP BY Quelldateien.synchronstatus_aktuell")

        Dim myStatus As Object

        DSO("", True)
        Doevent(0)
        Do While Ds.Read
            With Ds
                myStatus = .Item("synchronstatus_aktuell")
                'Bytes
                If myStatus = Deklarationen.Synchronstatus.GeändertLinks OrElse myStatus = Deklarationen.Synchronstatus.NeuLinks Then
                    BytesGesamt += Ds.Item("summequelle")
                    AnzahlDateienGesamt += Ds.Item("anzahl")
                ElseIf myStatus = Deklarationen.Synchronstatus.GeändertRechts OrElse myStatus = Deklarationen.Synchronstatus.NeuRechts Then
                    BytesGesamt += Ds.Item("summeziel")
                    AnzahlDateienGesamt += Ds.Item("anzahl")
                End If
            End With
        Loop
    End Sub

#Region "FileCopy"

    ''' <summary>
    ''' Does the whole run on first activation, so the form is visible while it works. err is True
    ''' for success and False after a cancel or error, and it decides the final check, the messages
    ''' and DialogResult. The Close at the end ends the dialog either way.
    ''' </summary>
    Private Sub FCopy_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Formstart = False Then
            Formstart = True
            Abbruch = False

            ZähleBytes()

            Sql("SELECT Quelldateien.*, Profile.*, Profile.profil_id AS ProfilId")
            Sql("FROM Quelldateien INNER JOIN Profile ON Quelldateien.profil_id = Profile.profil_id")
            Sql("where (synchronstatus_aktuell=" & 3)
            Sql("or synchronstatus_aktuell=" & 4)
            Sql("or synchronstatus_aktuell=" & 1)
            Sql("or synchronstatus_aktuell=" & 2 & ")")
            Sql("and synchronisiert=0")
            Sql("ORDER BY Profile.ftp_host, Profile.profil_id, Quelldateien.synchronstatus_aktuell, Quelldateien.quelldatei_ordner, Quelldateien.quelldatei_name;")
            ' Saved before Sql("") is called, so StartFileCopy can replay the same text later.
            MySqlString = SqlString

            Sql("")

            Dim err As Boolean
            Select Case mySynchronTyp
                Case Deklarationen.SynchronTyp.FtpUpload, Deklarationen.SynchronTyp.FtpSynchronisation, Deklarationen.SynchronTyp.FtpDownloads
                    ' Deletions are only attempted when the upload pass returned True.
                    err = StartFtpUpload()
                    If err = True Then
                        err = FtpDelete()

                    End If

                    ' Each listed archive is unpacked into its own folder and then deleted. A
                    ' failed delete is ignored, so the remaining archives are still handled; the
                    ' status steps once per archive.
                    If DownloadEntpacken = True AndAlso EntpackListe.Count > 0 Then
                        Status.Show(Dallemex.Status.StatusAktion.StatusStart, EntpackListe.Count, "Dateien werden entpackt", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                        For Each datei As String In EntpackListe
                            LiveUpdateRuntime.MyLiveUpdate.entpacken(Path.GetDirectoryName(datei), Path.GetFileName(datei))
                            Try
                                Kill(datei)
                            Catch ex As Exception
                            End Try
                            Status.Show(Dallemex.Status.StatusAktion.StatusStep, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
                        Next

                        Status.Show(Dallemex.Status.StatusAktion.StatusStop, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                    End If

                    ÜbergabePool()

                Case Else
                    ' Local copy and delete path; it ends with ÜbergabePool and, for the mirror
                    ' type, the table clean-up.
                    err = StartFileCopy()
            End Select

            ' Counts rows that had a non-zero original status but are still not synchronised; any
            ' such row means the run was incomplete. In autostart mode no dialog is shown:
            ' cmdFehler is set and the log records it instead.
            If err = True Then
                DBO("")

                Sql("SELECT Count(*) AS anzahl")
                Sql("FROM Quelldateien")
                Sql("WHERE (((Quelldateien.synchronstatus_original)>0) AND ((Quelldateien.synchronisiert)=0));")

                DSO("", True)
                Ds.Read()

                Dim anzahl As Long = Ds.Item("anzahl")

                DBC()

                If anzahl > 0 Then
                    If cmdAutoStart = False Then
                        Meldung.Msg("Es wurden nicht alle Dateien synchronisiert. Überprüfen Sie die Dateiliste.", Meldung.Stil.Warnung, , , "", "", False, "", False)
                        LadeFehlerLog()
                    Else
                        cmdFehler = True
                        Logfile.Schreibe(MeinLogfile, "Es wurden nicht alle Dateien synchronisiert. Überprüfen Sie die Dateiliste.", False, True, False, True)
                    End If
                Else
                    Logfile.Schreibe(MeinLogfile, "Alle Dateien sind auf aktuellem Stand.", True, True, False, False)

                    If cmdAutoStart = False Then
                        Meldung.Msg("Alle Dateien sind auf aktuellem Stand.", , , , "", "", False, "", False)

                        ' With the INI error flag set (written by the error paths of this form),
                        ' the error log is loaded. Otherwise a profile start checks for updates
                        ' and ends the program through End.
                        If IniLese("Standard", "Fehler", False, ProgrammIni) Then
                            LadeFehlerLog()
                        Else
                            If cmdProfilStart = True Then
                                CheckUpdate()
                                End
                            End If
                        End If
                    End If
                End If


                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' The cancel is persisted under ProjektName with SaveSetting, so it outlives this
                ' form.
                SaveSetting(ProjektName, "Default", "Abbruch", True)

                If cmdAutoStart = False Then
                    Meldung.Msg("Synchronisation abgebrochen.", , , , "", "", False, "", False)
                End If

                Me.DialogResult = Windows.Forms.DialogResult.Cancel

                'Sonst war bei abbruch nicht das erste Profil markiert.
                LadeFehlerLog()
            End If

            Close()

        End If
    End Sub

    ''' <summary>
    ''' Prepares the dialog before it is shown: it centres it, hides the FileLogger form
    ''' (FormClosing shows it again in interactive mode) and reads the settings. Only the first row
    ''' of the pool join is read, so that profile's synchronisation type governs the whole run;
    ''' FtpDelete later reloads the FTP settings per host from each row.
    ''' </summary>
    Private Sub FCopy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Formstart = False

        Zentrieren(Me)

        LabelDateiAktion.Text = "Zielordner:"

        Abbruch = False

        StatusBar.Width = 0
        FileLogger.Hide()

#Region "Ini"
        DBO("")

        Sql("Select Profile.* FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id;")

        DSO("", True)
        Ds.Read()

        With Ds
            mySynchronTyp = .Item("synchrontyp")

            Select Case mySynchronTyp
                Case Deklarationen.SynchronTyp.FtpUpload, Deklarationen.SynchronTyp.FtpSynchronisation, Deklarationen.SynchronTyp.FtpDownloads

                    ' The credentials are cleared first, so a failing read below leaves them
                    ' empty; FtpLogin then opens the Login dialog.
                    myFTPHost = ""
                    myFTPUser = ""
                    myFtpPasswort = ""

                    myFTPHost = .Item("ftp_host")
                    myFTPUser = .Item("ftp_user")
                    sftp = .Item("sftp")
                    ' If decryption throws, the raw stored value stays in myFtpPasswort; if the
                    ' column read throws, it stays empty.
                    Try
                        myFtpPasswort = .Item("ftp_passwort")
                        myFtpPasswort = MyStrings.Entschlüsseln(myGUID, myFtpPasswort)
                    Catch ex As Exception

                    End Try

                    FtpPort = .Item("ftp_port")
                    ' The profile stores seconds; times 1000 gives milliseconds for
                    ' SecureFTPConnection.Timeout, so 30 becomes 30000.
                    FtpTimeout = .Item("ftp_timeout") * 1000

                    FTPConnectModus = .Item("ftp_connectmode")
                    FtpTransfertyp = .Item("ftp_transfertyp")
                    FtpLoeschen = .Item("ftp_loeschen")
                    FtpSetDate = .Item("ftp_setdate")

                    Zippen = .Item("ftp_zippen")
                    Packen = .Item("ftp_packen")
                    DownloadEntpacken = .Item("ftp_download_entpacken")
            End Select
        End With

        DBC()
#End Region 'Ini

        ' The title suffix shows whether the SFTP protocol will be used.
        Dim syncmodus As String = IIf(sftp = True, " (SFTP-Modus)", "")

        Select Case mySynchronTyp
            Case Deklarationen.SynchronTyp.FtpUpload
                Me.Text = "Upload" & syncmodus
            Case Deklarationen.SynchronTyp.FtpSynchronisation
                Me.Text = "Synchronisation" & syncmodus
            Case Deklarationen.SynchronTyp.FtpDownloads
                Me.Text = "Download" & syncmodus
            Case Else
                Me.Text = "FileCopy"
        End Select

    End Sub

    ''' <summary>
    ''' Closing the form, including the Close at the end of FCopy_Activated, raises Abbruch so any
    ''' loop still running stops. The main form reappears only in interactive mode.
    ''' </summary>
    Private Sub FCopy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Abbruch = True
        If cmdAutoStart = False Then
            FileLogger.Show()
        End If
    End Sub

#Region "FTP"

    ''' <summary>
    ''' Carries out the pending deletions of the FTP path, removing remote files for one status and
    ''' local files for the other, and marks each row synchronised as it goes. On an exception it
    ''' restarts from VonVorne; finished rows already have synchronisiert=-1 and the queries filter
    ''' on 0, so a restart picks up only the rest. It returns True when nothing is pending or when
    ''' the loop ends, also after a cancel. It returns False after a failed login or a fourth
    ''' failure without progress.
    ''' </summary>
    Public Function FtpDelete() As Boolean
        FtpLoop = 0

        LabelVerarbeitet.Text = ""
        LabelZeit.Text = ""

        LabelDateiAktion.Text = "lösche:"

        Dim FtpHost As String = ""

        ' Declared before VonVorne, so local paths collected for the recycle bin survive a
        ' restart; a null character separates the entries.
        Dim DeletePool As String = ""
VonVorne:

        FtpOrdnerAlt = ""

        Sql("SELECT count(*) as anzahl")
        Sql("FROM Quelldateien")
        Sql("where (synchronstatus_aktuell=" & 7)
        Sql("or synchronstatus_aktuell=" & 8)
        Sql(")")
        Sql("and synchronisiert=0")

        DSO("", True)
        Ds.Read()
        ' Counts only the remaining rows, so after a restart the progress starts again relative to
        ' what is left.
        AnzahlDateienGesamt = Ds.Item("anzahl")
        AnzahlDateienBearbeitet = 0

        If AnzahlDateienGesamt = 0 Then
            Return True
        End If

        DeleteStatus()

        Try
            Sql("SELECT Profile.*, *")
            Sql("FROM Quelldateien INNER JOIN Profile ON Quelldateien.profil_id = Profile.profil_id")
            Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & 7)
            Sql("Or (Quelldateien.synchronstatus_aktuell)=" & 8 & ") ")
            Sql("AND ((Quelldateien.synchronisiert)=0))")
            Sql("ORDER BY Profile.ftp_host, Profile.profil_id, Quelldateien.quelldatei_ordner;")
            DSO("", True)
            Do While Ds.Read()
                ' Rows are ordered by host, so the settings are reloaded and a new login made only
                ' when the host changes; FtpLogin itself closes any previous connection first.
                If FtpHost <> Ds.Item("ftp_host") Then
                    myFTPHost = ""
                    myFTPUser = ""
                    myFtpPasswort = ""

                    myFTPHost = Ds.Item("ftp_host")
                    myFTPUser = Ds.Item("ftp_user")
                    sftp = Ds.Item("sftp")
                    Try
                        myFtpPasswort = Ds.Item("ftp_passwort")
                        myFtpPasswort = MyStrings.Entschlüsseln(myGUID, myFtpPasswort)
                    Catch ex As Exception

                    End Try

                    FtpPort = Ds.Item("ftp_port")
                    FtpTimeout = Ds.Item("ftp_timeout") * 1000

                    FTPConnectModus = Ds.Item("ftp_connectmode")
                    FtpTransfertyp = Ds.Item("ftp_transfertyp")
                    FtpLoeschen = Ds.Item("ftp_loeschen")

                    If FtpLogin() = False Then
                        Meldung.Msg("Kein Zugriff auf den FTP-Server möglich.", Meldung.Stil.Kritisch, , , "Fehler", "", False, "", False)
                        Logfile.Schreibe(MeinLogfile, "Kein Zugriff auf den FTP-Server möglich.", False, True, False, True)
                        IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                        FtpLogout()
                        Return False
                    End If
                    FtpHost = myFTPHost
                End If

                ' Covers a connection lost between rows on the same host.
                If SecureFTPConnection.IsConnected = False Then
                    If FtpLogin() = False Then
                        Meldung.Msg("Kein Zugriff auf den FTP-Server möglich.", Meldung.Stil.Kritisch, , , "Fehler", "", False, "", False)
                        Logfile.Schreibe(MeinLogfile, "Kein Zugriff auf den FTP-Server möglich.", False, True, False, True)
                        IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                        FtpLogout()
                        Return False
                    End If
                End If

                Text = "Delete" & IIf(sftp = True, " (SFTP-Modus)", "")
                Doevent(0)

                AnzahlDateienBearbeitet = AnzahlDateienBearbeitet + 1
                Quelldatei = Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")
                Zieldatei = Backslash(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), True, True, False)

                FtpOrdnerAktuell = Backslash(Ds.Item("zieldatei_ordner"), True, False, False)
                LabelOrdner.Text = FtpOrdnerAktuell

                LabelVerarbeitet.Text = AnzahlDateienBearbeitet & " von " & AnzahlDateienGesamt & " Dateien"

                'Ds
                With Ds
                    Select Case .Item("synchronstatus_aktuell")

                        ' The target file is removed on the server; FtpLöscheDatei also clears the
                        ' previous folder chain when the folder has changed.
                        Case Deklarationen.Synchronstatus.GelöschtLinks
                            LabelOrdnerZiel.Text = Path.GetDirectoryName(Zieldatei)
                            LabelDatei.Text = Path.GetFileName(Zieldatei)
                            Doevent(0)
                            Logfile.Schreibe(MeinLogfile, "lösche " & Zieldatei, False, False, True, False)
                            FtpLöscheDatei(Zieldatei)

                        ' The source file is deleted locally. It is either gathered into
                        ' DeletePool for one batched recycle-bin call after the loop or deleted at
                        ' once.
                        Case Deklarationen.Synchronstatus.GelöschtRechts
                            LabelOrdnerZiel.Text = Path.GetDirectoryName(Zieldatei)
                            LabelDatei.Text = Path.GetFileName(Quelldatei)
                            Doevent(0)
                            Logfile.Schreibe(MeinLogfile, "lösche " & Quelldatei, False, False, True, False)
                            If LöscheInPapierkorb = True Then
                                DeletePool &= Quelldatei & vbNullChar
                            Else
                                Lösche.Dateien(Quelldatei, False, True)
                            End If

                    End Select
                End With

                ' On cancel the current row stays unsynchronised. Otherwise it is marked -1 at
                ' once, so the progress survives a later exception and restart.
                If Abbruch = True Then
                    Exit Do
                Else
                    FtpLoop = 0

                    Sql("update quelldateien set synchronisiert=-1 where datei_id = " & Ds.Item("datei_id"))
                    DBE("", True, True)
                    DeleteStatus()

                End If
            Loop

            'FtpOrdnerAlt löschen
            FtpLöscheOrdner(FtpOrdnerAlt)

            ' The recycle-bin deletions are done in one call, after the folder of the last remote
            ' file has been removed.
            If DeletePool <> "" Then
                Lösche.Dateien(DeletePool, True, True)
            End If

            FtpLoop = 0
            FtpLogout()
            Return True

        Catch ex As Exception
            ' Allows three restarts. FtpLoop is reset after each completed row, so it counts
            ' failures since the last row that went through. Example: three failures on the same
            ' row give three restarts, and a fourth ends with the message and False.
            FtpLoop += 1
            If FtpLoop <= 3 Then
                GoTo VonVorne
            Else
                Meldung.Msg(ex.Message, Meldung.Stil.Kritisch, , , "Fehler beim FTP-Transfer", "", False, "", False)
                FtpLogout()
                Return False
            End If
        End Try
    End Function

#Region "Delete Status"
    ''' <summary>
    ''' Sizes the progress bar by file count: width = done × 472 / total, so 3 of 12 files gives 118
    ''' pixels and "25%". Below 25 pixels the text is left empty, and a ratio over 100 is capped at
    ''' full width and "100%".
    ''' </summary>
    Sub DeleteStatus()
        StatusBar.Width = (AnzahlDateienBearbeitet * statuswidth) / AnzahlDateienGesamt
        If StatusBar.Width < 25 Then
            StatusBar.Text = ""
        ElseIf Int(AnzahlDateienBearbeitet * 100 / AnzahlDateienGesamt) > 100 Then
            StatusBar.Text = "100%"
            StatusBar.Width = statuswidth
        Else
            StatusBar.Text = Int(AnzahlDateienBearbeitet * 100 / AnzahlDateienGesamt) & "%"
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Tries the path as given, then in lower and then upper case, with errors skipped. A file
    ''' stored all-lower or all-upper on the server is still removed, and a missing variant raises
    ''' nothing.
    ''' </summary>
    Public Sub FtpLöscheDatei(ByVal FtpDatei As String)
        On Error Resume Next

        SecureFTPConnection.DeleteFile(FtpDatei)
        SecureFTPConnection.DeleteFile(LCase(FtpDatei))
        SecureFTPConnection.DeleteFile(UCase(FtpDatei))

        ' Removes the previous folder chain once the current file lies in a different folder, so
        ' with the folder-ordered rows a folder is only cleared after its files.
        If FtpOrdnerAlt <> "" And Not FtpOrdnerAlt Is Nothing Then
            If FtpOrdnerAlt <> FtpOrdnerAktuell Then
                FtpLöscheOrdner(FtpOrdnerAlt)
            End If
        End If

        FtpOrdnerAlt = FtpOrdnerAktuell
    End Sub


    ''' <summary>
    ''' Walks from the given remote folder up to its top segment, trying to delete each level.
    ''' Errors are skipped, so a level that cannot be removed does not stop the walk. Example:
    ''' "a/b/c/" tries "a/b/c" and "a/b", then "a" after the loop.
    ''' </summary>
    Public Sub FtpLöscheOrdner(ByVal Ordner As String)
        On Error Resume Next

        If Ordner.EndsWith("/") Then
            Ordner = Ordner.Substring(0, Ordner.Length - 1)
        End If

        Do While InStr(Ordner, "/") > 0
            SecureFTPConnection.DeleteDirectory(Ordner)

            Do While Not Ordner.EndsWith("/")
                Ordner = Ordner.Substring(0, Ordner.Length - 1)
            Loop
            Ordner = Ordner.Substring(0, Ordner.Length - 1)
        Loop

        SecureFTPConnection.DeleteDirectory(Ordner)
    End Sub

    ''' <summary>
    ''' Connects SecureFTPConnection with the current profile fields. A missing host, user or
    ''' password opens the Login dialog unless the user is anonymous; Cancel there sets Abbruch.
    ''' </summary>
    Private Function FtpLogin() As Boolean
        Dim Versuch As Integer = 0

        If myFTPHost = "" Or myFTPUser = "" Or myFtpPasswort = "" Then
            If LCase(myFTPUser) <> "anonymous" Then
                Login.FtpHost.Text = myFTPHost
                Login.FtpUser.Text = myFTPUser
                Login.FtpPasswort.Text = myFtpPasswort

                If Login.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Abbruch = True
                    Return False
                End If
            End If
        End If

FehlerAnmelden:
        FtpLogout()
        LoginNochmal = False

        Versuch += 1

        Text = "Login " & Versuch & ". Versuch" & IIf(sftp = True, " (SFTP-Modus)", "")
        Doevent(0)

        Try
            SecureFTPConnection.ServerAddress = myFTPHost
            SecureFTPConnection.UserName = myFTPUser
            SecureFTPConnection.Password = myFtpPasswort
            ' A fixed 15 s applies to connecting; the profile timeout is set only after Connect
            ' succeeds.
            SecureFTPConnection.Timeout = 15000
            SecureFTPConnection.DeleteOnFailure = True

            Select Case FTPConnectModus
                Case Deklarationen.FtpProperties.ConnectmodusPassiv
                    SecureFTPConnection.ConnectMode = FTPConnectMode.PASV
                Case Deklarationen.FtpProperties.ConnectmodusActiv
                    SecureFTPConnection.ConnectMode = FTPConnectMode.ACTIVE
                    ' The port is only set in active mode; in passive mode the connection keeps
                    ' its current ServerPort.
                    SecureFTPConnection.ServerPort = FtpPort
            End Select

            Select Case FtpTransfertyp
                Case Deklarationen.FtpProperties.TransfertypAscii
                    SecureFTPConnection.TransferType = FTPTransferType.ASCII
                Case Deklarationen.FtpProperties.TransfertypBinary
                    SecureFTPConnection.TransferType = FTPTransferType.BINARY
            End Select

            ' Commands, including file names, are encoded as ISO-8859-1, so Western single-byte
            ' characters such as umlauts are sent as one byte each.
            SecureFTPConnection.CommandEncoding = System.Text.Encoding.GetEncoding("ISO-8859-1")

            If sftp Then
                SecureFTPConnection.Protocol = FileTransferProtocol.SFTP
            Else
                SecureFTPConnection.Protocol = FileTransferProtocol.FTP
            End If

            SecureFTPConnection.Connect()
            SecureFTPConnection.Timeout = FtpTimeout
            Return True
        Catch ex As Exception
            ' Up to four attempts in all: Versuch runs 1 to 4 and only a failure at 4 ends in the
            ' error branch. Between attempts it waits for one TimerFtpLogin tick (3000 ms) while
            ' pumping events, so Cancel still works during the pause.
            If Versuch <= 3 Then
                FtpLogout()

                TimerFtpLogin.Enabled = True
                Do While LoginNochmal = False
                    If Abbruch = True Then
                        Exit Do
                    Else
                        Doevent(0)
                    End If
                Loop
                TimerFtpLogin.Enabled = False

                If Abbruch = True Then
                    FtpLogout()
                    Return False
                Else
                    GoTo FehlerAnmelden
                End If
            Else
                ' After the last attempt the failure is recorded in cmdFehler, in the log and in
                ' the INI error flag that FCopy_Activated reads.
                cmdFehler = True
                If cmdAutoStart = False Then
                    Meldung.Msg(ex.Message, Meldung.Stil.Kritisch, , , "Login nicht möglich", "", False, "", False)
                End If
                Logfile.Schreibe(MeinLogfile, "Login nicht möglich." & ex.Message, True, True, False, True)
                IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                FtpLogout()
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Closes the connection and swallows any error, so it can be called when nothing is connected;
    ''' it always returns True.
    ''' </summary>
    Private Function FtpLogout()
        Try
            SecureFTPConnection.Close()
        Catch ex As Exception

        End Try

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Runs the local copy pass, then the local delete pass, then ÜbergabePool. The copy direction
    ''' follows the status: left changed or new copies source to target, and right changed or new
    ''' copies target to source. It returns False when Abbruch is set after the delete pass,
    ''' otherwise True.
    ''' </summary>
    Private Function StartFileCopy()
        Logfile.Schreibe(MeinLogfile, "Start Synchronisation", True, True, False, False)
        Logfile.Schreibe(MeinLogfile, "", False, True, False, False)

        ' Replays the pending-rows query built in FCopy_Activated, in its order of host, profile,
        ' status, folder and name.
        Sql(MySqlString)

        DSO("", True)

        Dim ok As Boolean
        Dim myStatus As Object

        While Ds.Read() = True
            AnzahlDateienBearbeitet += 1
            BytesDateiKopiert = 0
            ' ok starts True, so a row whose source file is missing still reaches
            ' IstSynchronisiert; there FileDateTime throws and the row stays unmarked.
            ok = True

            'Bytes Dateikopieren
            myStatus = Ds.Item("synchronstatus_aktuell")
            If myStatus = Deklarationen.Synchronstatus.GeändertLinks OrElse myStatus = Deklarationen.Synchronstatus.NeuLinks Then
                'Quelle --> [Quelle.Synchronstatus = 3] = Geändert | [Quelle.Synchronstatus = 4] = Neu | Ziel --> [Ziel.Synchronstatus = 2] = Exist nicht
                If Directory.Exists(Ds.Item("zieldatei_ordner")) = False Then
                    Try
                        Directory.CreateDirectory(Ds.Item("zieldatei_ordner"))
                    Catch ex As Exception
                        Meldung.Msg(ex.Message, Meldung.Stil.Kritisch, , , "Fehler", "", False, "", False)
                        Logfile.Schreibe(MeinLogfile, "Fehler " & Ds.Item("zieldatei_ordner") & " - " & ex.Message, True, False, False, True)
                        IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                        Abbruch = True
                        Exit While
                    End Try
                End If

                Quelldatei = Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")
                LabelOrdner.Text = Path.GetDirectoryName(Quelldatei)
                LabelOrdnerZiel.Text = Path.GetDirectoryName(Ds.Item("zieldatei_ordner"))
                LabelDatei.Text = Path.GetFileName(Quelldatei)

                Doevent(0)


                If File.Exists(Quelldatei) Then
                    BytesDateiGesamt = Ds.Item("quelldatei_länge")

                    ' An existing target has its attributes cleared first, because a read-only
                    ' file cannot be overwritten. A failure here is reported as missing rights and
                    ' cancels the run.
                    If File.Exists(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name")) = True Then
                        Try
                            SetAttr(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), FileAttribute.Normal)
                        Catch ex As Exception
                            Meldung.Msg(ex.Message & "##Sie haben nicht die notwendigen Berechtigungen um die Synchronisation durchführen zu können.", Meldung.Stil.Warnung, , , "", "", False, "", False)
                            Abbruch = True
                            Exit While
                        End Try

                        ' With VorÜberschreibeInPapierkorb the old target goes through
                        ' Lösche.Dateien with True, the same form used for the recycle-bin pool,
                        ' before the copy replaces it.
                        If VorÜberschreibeInPapierkorb = True Then
                            Logfile.Schreibe(MeinLogfile, "Kopie in Papierkorb " & Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), False, False, True, False)
                            Logfile.Schreibe(MeinLogfile, "überschreibe mit " & Quelldatei, False, False, True, False)

                            Lösche.Dateien(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), True, True)
                        Else
                            Logfile.Schreibe(MeinLogfile, "kopiere " & Quelldatei, False, False, True, False)
                        End If
                    End If

                    ' Files over 5,000,000 bytes go through Kopieren, which copies in blocks with
                    ' live progress and cancel; smaller files use a single FileCopy.
                    If FileLen(Quelldatei) > 5000000 Then
                        ok = Kopieren(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"))
                    Else
                        Try
                            FileCopy(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"))
                        Catch ex As Exception
                            Logfile.Schreibe(MeinLogfile, "Fehler beim Kopieren von " & Quelldatei & " - " & ex.Message, True, False, False, True)
                            IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                            ok = False

                            ' The exception text is searched for "Speicherplatz". The run is
                            ' cancelled only if the target drive has less free space than the
                            ' file; otherwise the row just fails and the loop goes on.
                            If InStr(ex.Message, "Speicherplatz") Then
                                'Festplatte voll.
                                Abbruch = FreierSpeicherplatz(Laufwerksname(Ds.Item("zieldatei_ordner"))) < FileLen(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"))
                            End If
                        End Try
                    End If

                    Try
                        ' Copies the source's attributes, such as read-only, onto the new target;
                        ' errors are ignored.
                        SetAttr(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), GetAttr(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")))
                    Catch ex As Exception

                    End Try

                End If

                Try
                    ' The full length counts as done even if the source was missing or the copy
                    ' failed, so the bar still reaches its end.
                    BytesDateiKopiert = Ds.Item("quelldatei_länge")
                Catch ex As Exception

                End Try
                MeinStatus()

            ElseIf myStatus = Deklarationen.Synchronstatus.GeändertRechts OrElse myStatus = Deklarationen.Synchronstatus.NeuRechts Then
                'Ziel--> [Ziel.Synchronstatus = 3] = Geändert | [Ziel.Synchronstatus = 4] = Neu | Quelle --> [Quelle.Synchronstatus = 2] = Exist nicht
                If Directory.Exists(Ds.Item("quelldatei_ordner")) = False Then
                    Try
                        Directory.CreateDirectory(Ds.Item("quelldatei_ordner"))
                    Catch ex As Exception
                        Meldung.Msg(ex.Message, Meldung.Stil.Kritisch, , , "Fehler", "", False, "", False)
                        Abbruch = True
                        Exit While
                    End Try
                End If

                ' Here Quelldatei holds the target-side path, because that side is the copy
                ' source; the labels, the log and IstSynchronisiert use it.
                Quelldatei = Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name")
                LabelOrdner.Text = Path.GetDirectoryName(Quelldatei)
                LabelOrdnerZiel.Text = Path.GetDirectoryName(Ds.Item("zieldatei_ordner"))
                LabelDatei.Text = Path.GetFileName(Quelldatei)
                Doevent(0)

                If File.Exists(Quelldatei) Then
                    BytesDateiGesamt = Ds.Item("zieldatei_länge")

                    Logfile.Schreibe(MeinLogfile, "kopiere " & Quelldatei, False, False, True, False)

                    If File.Exists(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")) = True Then
                        SetAttr(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), FileAttribute.Normal)

                        If VorÜberschreibeInPapierkorb = True Then
                            Logfile.Schreibe(MeinLogfile, "Kopie in Papierkorb " & Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), False, False, True, False)
                            Logfile.Schreibe(MeinLogfile, "überschreibe mit " & Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), False, False, True, False)

                            Lösche.Dateien(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), True, True)
                        Else
                            'Kopieren
                            Logfile.Schreibe(MeinLogfile, "kopiere " & Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), False, False, True, False)

                        End If
                    End If

                    ' Same 5,000,000-byte split as in the left branch, copying the target-side
                    ' file over the source-side path; the source-side attributes are cleared first
                    ' when that file still exists.
                    If FileLen(Quelldatei) > 5000000 Then
                        If System.IO.File.Exists(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")) Then
                            SetAttr(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), FileAttribute.Normal)
                            ok = Kopieren(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"))
                        Else
                            ok = Kopieren(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"))
                        End If
                    Else
                        Try
                            If System.IO.File.Exists(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")) Then
                                SetAttr(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), FileAttribute.Normal)
                                FileCopy(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"))
                            Else
                                FileCopy(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"))
                            End If
                        Catch ex As Exception
                            Logfile.Schreibe(MeinLogfile, "Fehler beim Kopieren von " & Quelldatei & " - " & ex.Message, True, False, False, True)
                            IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                            ok = False

                            If InStr(ex.Message, "Speicherplatz") Then
                                'Festplatte voll.
                                Abbruch = FreierSpeicherplatz(Laufwerksname(Ds.Item("quelldatei_ordner"))) < FileLen(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"))
                            End If
                        End Try
                    End If

                    Try
                        SetAttr(Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name"), GetAttr(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name")))
                    Catch ex As Exception

                    End Try
                End If

                Try
                    BytesDateiKopiert = Ds.Item("zieldatei_länge")
                Catch ex As Exception

                End Try
                MeinStatus()

            End If

            ' Moves the finished file's bytes into the running total, so MeinStatus does not count
            ' them twice.
            BytesGesamtKopiert += BytesDateiKopiert
            BytesDateiKopiert = 0

            Text = "FileCopy (" & AnzahlDateienBearbeitet & " von " & AnzahlDateienGesamt & " Dateien)"

            MeinStatus()

            ' The cancel check comes after the status update and before marking, so a row
            ' interrupted by cancel stays unsynchronised.
            If Abbruch = True Then Exit While

            If ok = True Then
                Try
                    ' Stores the copied file's time and length for both sides, since they now
                    ' match. Any error, such as a missing source, leaves the row unmarked.
                    IstSynchronisiert(Ds.Item("datei_id"), FileDateTime(Quelldatei), FileLen(Quelldatei), FileDateTime(Quelldatei), FileLen(Quelldatei))
                Catch ex As Exception

                End Try
            End If

        End While
        MarkiereSynchronisierteDateien()
        DBC()


        '########################################################
        '#####################   löschen   ######################
        '########################################################
        Dim DeletePool As String = ""

        DBO("")
        Logfile.Schreibe(MeinLogfile, "Lösche Dateien", True, True, False, False)
        Logfile.Schreibe(MeinLogfile, "", False, True, False, False)

        ' Counts rows with status 7 or 8 whatever their synchronisiert value.
        Sql("select count(*) as anzahl from quelldateien")
        Sql("where synchronstatus_aktuell=" & 7)
        Sql("or synchronstatus_aktuell=" & 8)
        DSO("", True)
        Ds.Read()
        ' The delete phase, including the folder clean-up, runs only when such rows exist.
        If Ds.Item("anzahl") > 0 Then

            Dallemex.Status.Show(Dallemex.Status.StatusAktion.StatusStart, Ds.Item("anzahl"), "Lösche Dateien", "Status", False, "", "", False, 0, Nothing, False, 0, True)

            Sql("select * from quelldateien")
            Sql("where synchronstatus_aktuell=" & 7)
            Sql("or synchronstatus_aktuell=" & 8)
            DSO("", True)
            Do While Ds.Read = True
                AnzahlDateienBearbeitet += 1

                'Ds
                With Ds
                    Select Case .Item("synchronstatus_aktuell")
                        ' Each side's file is deleted only if it still exists. Recycle-bin
                        ' deletions are collected in DeletePool, null-separated, and sent in one
                        ' call after the loop.
                        Case Deklarationen.Synchronstatus.GelöschtLinks
                            'Quelle --> [Quelle.Synchronstatus = 7] = gelöschtLinks | [Ziel.Synchronstatus = 1] = exist
                            If File.Exists(.Item("zieldatei_ordner") & .Item("zieldatei_name")) = True Then

                                Logfile.Schreibe(MeinLogfile, "lösche " & .Item("zieldatei_ordner") & .Item("zieldatei_name"), False, False, True, False)

                                If LöscheInPapierkorb = True Then
                                    DeletePool &= .Item("zieldatei_ordner") & .Item("zieldatei_name") & vbNullChar
                                Else
                                    Lösche.Dateien(.Item("zieldatei_ordner") & .Item("zieldatei_name"), False, True)
                                End If

                            End If

                        Case Deklarationen.Synchronstatus.GelöschtRechts
                            'Ziel --> [Ziel.Synchronstatus = 7] = gelöschtRechts | [Quelle.Synchronstatus = 1] = exist
                            If File.Exists(.Item("quelldatei_ordner") & .Item("quelldatei_name")) = True Then
                                Logfile.Schreibe(MeinLogfile, "lösche " & .Item("quelldatei_ordner") & .Item("quelldatei_name"), False, False, True, False)

                                If LöscheInPapierkorb = True Then
                                    DeletePool &= .Item("quelldatei_ordner") & .Item("quelldatei_name") & vbNullChar
                                Else
                                    Lösche.Dateien(.Item("quelldatei_ordner") & .Item("quelldatei_name"), False, True)
                                End If

                            End If
                    End Select
                End With

                If Abbruch = True Then

                    Exit Do
                Else
                    ' Each row is marked as soon as it is handled; on cancel the loop stops before
                    ' marking.
                    MarkiereSynchronisiert(Ds.Item("datei_id"))
                    Dallemex.Status.Show(Dallemex.Status.StatusAktion.StatusStep, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
                End If
            Loop
            'Dateien in den Papierkorb verschieben
            If DeletePool <> "" Then
                Lösche.Dateien(DeletePool, True, True)
            End If

            'Ordner löschen wenn kein Ziel mehr vorhanden ist.
            DropTable("tmp")
            ' The folders of the deleted files are gathered in the temporary table tmp: target
            ' folders of status-7 rows and source folders of status-8 rows. GROUP BY lists each
            ' folder once per status.
            Sql("SELECT Quelldateien.zieldatei_ordner AS ordner INTO tmp")
            Sql("FROM Quelldateien")
            Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & 7 & "))")
            Sql("GROUP BY Quelldateien.zieldatei_ordner;")
            DBE("", True, True)

            Sql("INSERT INTO tmp ( ordner )")
            Sql("Select Quelldateien.quelldatei_ordner")
            Sql("FROM Quelldateien")
            Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & 8 & "))")
            Sql("GROUP BY Quelldateien.quelldatei_ordner;")
            DBE("", True, True)

            Sql("Select count(*) as anzahl")
            Sql("FROM tmp")

            DSO("", True)
            Ds.Read()

            Dallemex.Status.Show(Dallemex.Status.StatusAktion.StatusStart, Ds.Item("anzahl"), "Lösche leere Zielordner", "Status", False, "", "", False, 0, Nothing, False, 0, True)

            Sql("Select *")
            Sql("FROM tmp")
            ' Descending order puts deeper paths before their parents, such as "D:\a\b" before
            ' "D:\a", so inner folders are tried first.
            Sql("ORDER BY ordner DESC;")


            DSO("", True)
            Do While Ds.Read = True
                ' Only empty folders go away: Directory.Delete without the recursive flag fails on
                ' a non-empty folder, and LöscheOrdner skips that error.
                LöscheOrdner(Ds.Item("ordner"))
                Dallemex.Status.Show(Dallemex.Status.StatusAktion.StatusStep, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
            Loop

            DBC()
            DBO("")

            DropTable("tmp")

            ' After a cancel the deletions not yet done stay unsynchronised.
            If Not Abbruch Then
                Sql("UPDATE Quelldateien SET Quelldateien.synchronisiert = -1")
                Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & 7 & ")) OR (((Quelldateien.synchronstatus_aktuell)=" & 8 & "));")
                DBE("", True, True)
            End If
        End If
        DBC()
        '########################################################
        '#################   Übergabe Pool   ####################
        '########################################################

        If Abbruch Then
            ' A cancel ends here, before ÜbergabePool and the mirror clean-up.
            Return False
        End If

        DBO("")
        ÜbergabePool()

        'Letzte Synchronisation löschen
        If mySynchronTyp = Deklarationen.SynchronTyp.Spiegelung Then
            ' After a successful run of this type both comparison tables are emptied, but for the
            ' rows still unsynchronised, which the check in FCopy_Activated counts.
            Sql("DELETE * FROM Quelldateien WHERE synchronisiert=-1;")
            DBE("", True, True)
            Sql("DELETE * FROM Zieldateien;")
            DBE("", True, True)
            DBC()
        Else
            DBC()
        End If

        Return True

    End Function


#Region "kopieren und Ornder löschen"

    ''' <summary>
    ''' Copies quelle to ziel in blocks of up to 4,194,305 bytes, since ReDim takes the upper bound.
    ''' After each block it adds to BytesDateiKopiert and calls MeinStatus, so a big file shows its
    ''' own percentage and Cancel can stop between blocks. If the stream copy throws, a plain
    ''' FileSystem.FileCopy is tried; if that fails too, the partial target is deleted and False
    ''' returned. On success the target gets the source's creation, access and write times.
    ''' </summary>
    Private Function Kopieren(ByVal quelle As String, ByVal ziel As String) As Boolean
        Dim Größe As Integer
        Dim ok As Boolean
        Dim original As System.IO.FileStream
        Dim kopie As System.IO.FileStream
        Dim puffer() As Byte

        Dim tmpFileAttribute As FileAttribute

        tmpFileAttribute = GetAttr(quelle)

        ReDim puffer(4194304)

        Try
            SetAttr(quelle, FileAttribute.Normal)

            ' Shared read lets other readers keep the source open; File.Create truncates an
            ' existing target.
            original = File.Open(quelle, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            kopie = File.Create(ziel)

            Do
                ' Maximal einen Block aus dem Puffer lesen und zuweisen.
                Größe = original.Read(puffer, 0, puffer.Length)
                ' Added before the end check; a zero-length read adds nothing.
                BytesDateiKopiert += Größe
                ' Ist Size = 0 wurde das Ende des Original-Datenstromes erreicht.
                If Größe <= 0 Then Exit Do
                kopie.Write(puffer, 0, Größe)

                ' On cancel the loop ends after the current block has been written.
                If Abbruch = True Then Exit Do

                MeinStatus()
            Loop
            original.Close()
            kopie.Close()

            ok = True
        Catch ex As Exception
            ' Either stream may still be Nothing if the exception came from File.Open or
            ' File.Create.
            If Not IsNothing(original) Then original.Close()
            If Not IsNothing(kopie) Then kopie.Close()
            Try
                FileSystem.FileCopy(quelle, ziel)
                ok = True
            Catch ex1 As Exception
                Logfile.Schreibe(MeinLogfile, "Fehler beim Kopieren von " & quelle & " - " & ex.Message, True, False, False, True)
                IniSchreibe("Standard", "Fehler", True, ProgrammIni)
            End Try

        End Try

        Try
            ' Restores the attributes saved at the start, whatever the outcome.
            SetAttr(quelle, tmpFileAttribute)
        Catch ex As Exception
        End Try

        If ok = False Then
            If File.Exists(ziel) = True Then
                Lösche.Dateien(ziel, False, True)
            End If

            Return False
        Else
            File.SetCreationTime(ziel, File.GetCreationTime(quelle))
            File.SetLastAccessTime(ziel, File.GetLastAccessTime(quelle))
            File.SetLastWriteTime(ziel, File.GetLastWriteTime(quelle))
            Return True
        End If
    End Function

    ''' <summary>
    ''' Walks up from a local folder, deleting each level, and stops before the first segment, so a
    ''' drive root is never tried. Example: "D:\a\b\" tries "D:\a\b" and then "D:\a", and stops at
    ''' "D:". On Error Resume Next skips each failure, so a non-empty level simply stays.
    ''' </summary>
    Private Sub LöscheOrdner(ByVal Ordner As String)
        Doevent(0)
        On Error Resume Next

        If Ordner.EndsWith("\") Then
            Ordner = Ordner.Substring(0, Ordner.Length - 1)
        End If

        Do While InStr(Ordner, "\") <> 0
            System.IO.Directory.Delete(Ordner)

            Do While Not Ordner.EndsWith("\")
                Ordner = Ordner.Substring(0, Ordner.Length - 1)
            Loop
            Ordner = Ordner.Substring(0, Ordner.Length - 1)
        Loop
    End Sub

    ''' <summary>
    ''' Ends one wait in FtpLogin; the timer is enabled only while that loop runs.
    ''' </summary>
    Private Sub TimerFtpLogin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerFtpLogin.Tick
        LoginNochmal = True
    End Sub
#End Region

#Region "Status"

    ''' <summary>
    ''' Refreshes all progress texts from the byte counters and calls Doevent. Errors inside are
    ''' skipped by On Error Resume Next, and the return value is never set.
    ''' </summary>
    Private Function MeinStatus() As Boolean
        On Error Resume Next

        Dim myBytesGesamt As String
        Dim myBytesKopiert As String
        Dim myKBAktuell As String

        Dim Sekunden As Long = DateDiff("s", Startzeit, Now)
        Dim Verbleibend As Long
        Dim Zeit As String

        If Sekunden > 0 Then
            ' Rate and remaining time are computed only once at least one second has passed.
            ' Example: 100,000,000 total with 25,000,000 done after 10 s gives 2,500,000 bytes per
            ' second and 100,000,000 × 10 / 25,000,000 − 10 = 30 s left.
            KBAktuell = ((BytesGesamtKopiert + BytesDateiKopiert) / Sekunden)
            Verbleibend = ((BytesGesamt * Sekunden) / (BytesGesamtKopiert + BytesDateiKopiert)) - Sekunden
        End If

        If Packen = False Then
            ' A per-file percentage is shown only for files over 10,000,000 bytes; 6,000,000 of
            ' 12,000,000 shows "(50% kopiert)".
            If BytesDateiGesamt > 10000000 Then
                LabelDatei.Text = Path.GetFileName(Quelldatei) & " (" & Int((BytesDateiKopiert * 100) / BytesDateiGesamt) & "% kopiert)"
            Else
                LabelDatei.Text = Path.GetFileName(Quelldatei)
            End If
        End If

        ' Chooses the unit band by size. For example, 1,500,000 bytes reaches the 1,048,576 band
        ' and is shown as 1,500,000 / 1,000,000 = 1.50 with two decimals and " MB".
        Select Case BytesGesamt
            Case Is >= 1073741824
                myBytesGesamt = Format((BytesGesamt / 1000000000), "#,##0.000") & " GB"
            Case Is >= 1048576
                myBytesGesamt = Format((BytesGesamt / 1000000), "#,##0.00") & " MB"
            Case Is >= 1024
                myBytesGesamt = Format((BytesGesamt / 1000), "#,##0.0") & " KB"
            Case Else
                myBytesGesamt = Format((BytesGesamt), "#,##0.0") & " Byte"
        End Select

        Select Case BytesGesamtKopiert + BytesDateiKopiert
            Case Is >= 1073741824
                myBytesKopiert = Format((BytesGesamtKopiert + BytesDateiKopiert) / 1000000000, "#,##0.000") & " GB"
            Case Is >= 1048576
                myBytesKopiert = Format(((BytesGesamtKopiert + BytesDateiKopiert) / 1000000), "#,##0.00") & " MB"
            Case Is >= 1024
                myBytesKopiert = Format(((BytesGesamtKopiert + BytesDateiKopiert) / 1000), "#,##0.0") & " KB"
            Case Else
                myBytesKopiert = Format((BytesGesamtKopiert + BytesDateiKopiert), "#,##0.0") & " Byte"
        End Select

        Select Case KBAktuell
            Case Is >= 1073741824
                myKBAktuell = Format(KBAktuell / 1000000000, "#,##0") & " GByte/Sek."
            Case Is >= 1048576
                myKBAktuell = Format(KBAktuell / 1000000, "#,##0") & " MByte/Sek."
            Case Is >= 1024
                myKBAktuell = Format(KBAktuell / 1000, "#,##0") & " KByte/Sek."
            Case Else
                myKBAktuell = Format(KBAktuell, "#,##0") & " Byte/Sek."
        End Select

        LabelVerarbeitet.Text = "Datei " & AnzahlDateienBearbeitet & " von " & AnzahlDateienGesamt & " - " & myBytesKopiert & " von " & myBytesGesamt & " (" & myKBAktuell & ")"

        Dim Fortschritt As Long = BytesGesamtKopiert + BytesDateiKopiert

        ' Same scaling as DeleteStatus but by bytes: 118,000,000 of 472,000,000 bytes gives 118
        ' pixels and "25%".
        StatusBar.Width = (Fortschritt * statuswidth) / BytesGesamt

        If StatusBar.Width < 25 Then
            StatusBar.Text = ""
        ElseIf Int(Fortschritt * 100 / BytesGesamt) > 100 Then
            StatusBar.Text = "100%"
            StatusBar.Width = statuswidth
        Else
            StatusBar.Text = Int(Fortschritt * 100 / BytesGesamt) & "%"
        End If

        ' Over 900 s the clock time of completion is shown, with the date when it falls on another
        ' day of the month. Over 60 s a rounded-up minute bound is shown, so 130 s gives Int(2.17)
        ' + 1 = 3 minutes. Over 15 s the seconds are shown, otherwise "gleich fertig".
        If Verbleibend > 900 Then
            If Format(DateAdd(DateInterval.Second, Verbleibend, Now), "%d") <> Format(Now, "%d") Then
                Zeit = " (fertig: " & Format(DateAdd(DateInterval.Second, Verbleibend, Now), "dd.MM.yyyy HH:mm") & " Uhr)"
            Else
                Zeit = " (fertig: " & Format(DateAdd(DateInterval.Second, Verbleibend, Now), "HH:mm") & " Uhr)"
            End If
        ElseIf Verbleibend > 60 Then
            Zeit = " (Restzeit: weniger als " & Int(Verbleibend / 60) + 1 & " Minuten)"
        ElseIf Verbleibend > 15 Then
            Zeit = " (Restzeit: " & Verbleibend & " Sekunden)"
        Else
            Zeit = " (gleich fertig)"
        End If

        ' Elapsed time shown as HH:mm:ss by adding the seconds to the base date in Startdatum.
        LabelZeit.Text = Format(DateAdd(DateInterval.Second, Sekunden, Startdatum), "HH:mm:ss") & Zeit

        Doevent(0)
        Exit Function
    End Function

#End Region

    ''' <summary>
    ''' Checking Shutdown sets cmdShutdown and switches to autostart behaviour, which this form
    ''' checks before most of its message boxes; unchecking clears both.
    ''' </summary>
    Private Sub Shutdown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Shutdown.CheckedChanged
        If Shutdown.Checked = True Then
            cmdShutdown = 120
            cmdAutoStart = True
        Else
            cmdShutdown = 0
            cmdAutoStart = False
        End If
    End Sub

#Region "Zippen/packen"

    ''' <summary>
    ''' Progress for FTP transfers: the event's byte count goes into BytesDateiKopiert for
    ''' MeinStatus. A set Abbruch is turned into CancelTransfer, so Cancel also stops a transfer in
    ''' progress.
    ''' </summary>
    Private Sub SecureFTPConnection_BytesTransferred1(ByVal sender As Object, ByVal e As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs) Handles SecureFTPConnection.BytesTransferred
        BytesDateiKopiert = e.ByteCount

        If Abbruch = True Then
            SecureFTPConnection.CancelTransfer()
        End If

        MeinStatus()
    End Sub

#End Region

#Region "Entpacken"

    ''' <summary>
    ''' Archive paths for unpacking after an FTP run; FCopy_Activated unpacks each one into its
    ''' folder and then deletes it.
    ''' </summary>
    Dim EntpackListe As New ArrayList

#End Region

#End Region

End Class
