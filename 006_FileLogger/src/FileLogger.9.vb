' Runs an unattended synchronisation for one profile and then reports on it, mainly by e-mail.
' AutomatischeSynchronisation launches optional pre-run scripts and reads the profile. It then
' shows the StatusLesen and FCopy dialogs, launches optional post-run scripts, and hands over to
' AbschlussAutomatischeSynchronisation. That routine mails the log, the error log and a free-space
' warning, using the cmd* settings and the shared MeinLogfile and cmdFehler state. Also in the
' file are the menu handlers that start the shortcut tool for the selected profile and that enable
' Extras items depending on files on disk.
Imports System.IO
Imports Database.Datenbank
Imports Dallemex.Ini
Imports Dallemex.MyRuntimes
Imports Dallemex.WindowsShutdown
Imports Dallemex.Registry
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports FileLoggerRuntime.Logfile
Imports Dallemex.MyIO
Imports Dallemex.Wav

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form


#Region "Automatische Synchronisation"
    Sub AutomatischeSynchronisation()
        ' The error flag and fehler.log are cleared first because the closing routine decides on
        ' error mails from cmdFehler and attaches fehler.log whenever it exists; leftovers from an
        ' earlier run would otherwise be reported again.
        cmdFehler = False

        If File.Exists(AppData & "Logfiles\fehler.log") Then Kill(AppData & "Logfiles\fehler.log")

        Dim Syntyp As Long
        Dim Db As String
        Dim URL As String

        ' Each ';'-separated entry is dispatched by its form. An .exe is started directly and a
        ' folder or .htm goes to Autostart. A .filelogger entry runs the closing routine, starts
        ' LinkStart.exe with the quoted path and ends the process, so later entries never run.
        ' Anything else is passed to flb.exe minimised. These lines log to whatever MeinLogfile
        ' held before the new name is set below.
        If cmdURLVorher <> "" Then
            'erst Urlvorher ausführen
            For Each URL In Split(cmdURLVorher, ";")
                Schreibe(MeinLogfile, "Start Script " & URL, True, True, False, False)
                If LCase(Path.GetExtension(URL)) = ".exe" Then
                    Shell(URL, AppWinStyle.NormalFocus)
                ElseIf IstOrdner(URL) Then
                    Autostart(URL)
                ElseIf LCase(Path.GetExtension(URL)) = ".filelogger" Then
                    AbschlussAutomatischeSynchronisation()
                    Shell("LinkStart.exe " & Chr(34) & URL & Chr(34), AppWinStyle.NormalFocus)
                    End
                ElseIf LCase(Path.GetExtension(URL)) = ".htm" Then
                    Autostart(URL)
                Else
                    Shell(Arbeitsverzeichnis & "flb.exe " & URL, AppWinStyle.MinimizedNoFocus)
                End If
            Next

            ' WaitZähler is the shared countdown the Wait dialog reads, so it must be set before
            ' ShowDialog. Cancelling skips the synchronisation but still reaches Abschluss, so
            ' mails and shutdown still happen.
            If cmdURLVorherWait > 0 Then
                WaitZähler = cmdURLVorherWait
                Dim f As New Wait
                If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then GoTo Abschluss
            End If
        End If

        ' Only the profile row for cmdProfil is read here, with the id concatenated straight into
        ' the SQL text.
        DBO("")
        Sql("select * from profile where profil_id = " & cmdProfil)
        DSO("", True)
        Ds.Read()
        Syntyp = Ds("synchrontyp")
        DBC()

        Me.Hide()

        ' Each run gets its own log named from the current time (yyyyMMdd_HHmmss.log), so names
        ' sort chronologically. The name is stored in the ini as LetztesLogfile.
        MeinLogfile = AppData & "Logfiles\" & Format(Now, "yyyyMMdd_HHmmss") & ".log"

        IniSchreibe("Standard", "LetztesLogfile", MeinLogfile, ProgrammIni)
        ' OK continues towards copying. Abort sets Abbruch and still finishes with mails and
        ' shutdown. Cancel or any other result goes to Weiter, which only restores the form and
        ' sends nothing.
        Select Case StatusLesen.ShowDialog
            Case Windows.Forms.DialogResult.OK
                DBO("")
                ' The count query is handed to Sql in two pieces; it counts source files whose
                ' synchronstatus_original is above zero.
                Sql("select count(*) as anzahl from quelldateien")
                Sql("where synchronstatus_original>0")
                DSO("", True)
                Ds.Read()
                ' With zero pending files, or with cmdDirectCopy set, the FCopy dialog is skipped
                ' entirely and the run continues to the post-run steps.
                If Ds("anzahl") > 0 Then
                    DBC()
                    If cmdDirectCopy = False Then
                        Select Case FCopy.ShowDialog
                            Case Windows.Forms.DialogResult.OK
                            ' Abort from the copy dialog leaves Abbruch False, unlike Abort from
                            ' StatusLesen, before jumping to the closing steps.
                            Case Windows.Forms.DialogResult.Abort
                                Abbruch = False
                                GoTo Abschluss
                            Case Else
                                ' Any other copy result returns to the interactive form, but only
                                ' when the program was not auto-started; in autostart mode the run
                                ' falls through to the post-run steps.
                                If cmdAutoStart = False Then GoTo Weiter
                        End Select
                    End If
                End If
                DBC()
            Case Windows.Forms.DialogResult.Abort
                Abbruch = True
                GoTo Abschluss
            Case Windows.Forms.DialogResult.Cancel
                GoTo Weiter
            Case Else
                GoTo Weiter
        End Select

        If cmdKillDir Then KillDir()

        Dallemex.Status.Show(Dallemex.Status.StatusAktion.AutomatischerModus, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

        ' cmdURL2 is processed only inside this block, after its own wait, so it is ignored
        ' whenever cmdURL is empty.
        If cmdURL <> "" Then
            'url ausführen
            If cmdURLWait > 0 Then
                WaitZähler = cmdURLWait
                Dim f As New Wait
                If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then GoTo Abschluss
            End If

            For Each URL In Split(cmdURL, ";")
                Schreibe(MeinLogfile, "Start Script " & URL, True, True, False, False)
                If LCase(Path.GetExtension(URL)) = ".exe" Then
                    Shell(URL, AppWinStyle.NormalFocus)
                ElseIf IstOrdner(URL) Then
                    Autostart(URL)
                ElseIf LCase(Path.GetExtension(URL)) = ".filelogger" Then
                    AbschlussAutomatischeSynchronisation()
                    Shell("LinkStart.exe " & Chr(34) & URL & Chr(34), AppWinStyle.NormalFocus)
                    End
                ElseIf LCase(Path.GetExtension(URL)) = ".htm" Then
                    Autostart(URL)
                Else
                    Shell(Arbeitsverzeichnis & "flb.exe " & URL, AppWinStyle.MinimizedNoFocus)
                End If
            Next
            If cmdURL2Wait > 0 Then
                WaitZähler = cmdURL2Wait
                Dim f As New Wait
                If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then GoTo Abschluss
            End If
            For Each URL In Split(cmdURL2, ";")
                Schreibe(MeinLogfile, "Start Script " & URL, True, True, False, False)
                If LCase(Path.GetExtension(URL)) = ".exe" Then
                    Shell(URL, AppWinStyle.NormalFocus)
                ElseIf IstOrdner(URL) Then
                    Autostart(URL)
                ElseIf LCase(Path.GetExtension(URL)) = ".filelogger" Then
                    AbschlussAutomatischeSynchronisation()
                    Shell("LinkStart.exe " & Chr(34) & URL & Chr(34), AppWinStyle.NormalFocus)
                    End
                ElseIf LCase(Path.GetExtension(URL)) = ".htm" Then
                    Autostart(URL)
                Else
                    Shell(Arbeitsverzeichnis & "flb.exe " & URL, AppWinStyle.MinimizedNoFocus)
                End If
            Next
        End If
' The closing routine always runs first. A shutdown then goes through Shutdown.exe when present,
' which ends the process. Otherwise the library shutdown is called and execution continues into
' Weiter. Without a shutdown the process ends here.
Abschluss:
        AbschlussAutomatischeSynchronisation()
        If cmdShutdown > 0 Then
            Me.Hide()
            Schreibe(MeinLogfile, "Windows wird heruntergefahren", True, True, False, False)
            If File.Exists(Arbeitsverzeichnis & "Shutdown.exe") Then
                Shell(Arbeitsverzeichnis & "Shutdown.exe energiesparen:15", AppWinStyle.MinimizedFocus)
                End
            End If
            Dallemex.WindowsShutdown.Shutdown(cmdShutdown, Dallemex.WindowsShutdown.Variante.Herunterfahren_Energiesparen_15, True)
        Else
            End
        End If
' Reached on the cancel paths and after the library shutdown call; the main form is shown again
' and the autostart state is reset.
Weiter:
        Me.Show()
        SetzeAutostartZurück()
    End Sub
    Sub AbschlussAutomatischeSynchronisation()
        ' All mail sending, including the free-space warning, happens only when a first recipient
        ' is set; the closing log lines at the end are written either way.
        If cmdEmailTo1 <> "" Then
            Schreibe(MeinLogfile, "", False, True, False, False)
            Dim Anhänge As ArrayList, Drop() As String
            Dim Mailtext As String = "automatische FileLogger Synchronisation wurde durchgeführt: " & Now
            ' A non-empty GlobalerMailtext replaces the default body completely.
            If GlobalerMailtext <> "" Then Mailtext = GlobalerMailtext
            Dim MailtextFehler As String = "bei der automatischen FileLogger Synchronisation vom " & Now & " sind Fehler aufgetreten, entnehmen Sie die Informationen der Fehlerprotokolldatei"
            Dim Logfile As String
            Dim Hinweis As String
            Anhänge = New ArrayList
            Dim AnhängeFehler As New ArrayList
            ReDim Drop(1)
            Hinweis = ""
            Drop(0) = ""
            Drop(1) = ""
            Logfile = MeinLogfile

            ' cmdLogfileSize is in KB, for example 500 giving 512000 bytes. A 512000-byte log
            ' reaches the limit and is zipped to logfile.zip in the log folder. If zipping fails,
            ' the size check below still passes because it uses <=, and the plain log is attached.
            If FileLen(Logfile) >= cmdLogfileSize * 1024 Then
                If LogfileKomprimieren(Logfile) Then
                    ' This line is written to the plain log after zipping, so it is not in the
                    ' zip.
                    Schreibe(MeinLogfile, "Logdatei gezippt", False, True, False, False)
                    Logfile = Path.GetDirectoryName(MeinLogfile) & "\logfile.zip"
                Else
                    Logfile = MeinLogfile
                End If
            End If

            ' The limit is applied again after zipping; an archive still above it is left off and
            ' a note is added to the body instead.
            If FileLen(Logfile) <= cmdLogfileSize * 1024 Then
                Anhänge.Add(Logfile)

                Drop(0) = Logfile
            Else
                Hinweis = "Logdatei überschreitet die Größe von " & cmdLogfileSize & " KB und wurde nicht an die E-Mail angehängt"
                Schreibe(MeinLogfile, "Logdatei überschreitet die Größe von " & cmdLogfileSize & " KB und wird nicht an die E-Mail angehängt", False, True, False, False)
                Drop(0) = ""
            End If

            If Hinweis <> "" Then Mailtext &= vbCr & vbCr & "Hinweis: " & Hinweis

            ' The error log joins the main mail only when log attachments are on and errors are
            ' not being reported in a separate mail.
            If cmdAnhangLogfile = True Then
                If cmdFehler = True And cmdFehlerLogSeparat = False Then
                    Mailtext &= vbCr & vbCr & "Bei der Synchronisation sind Fehler aufgetreten, entnehmen Sie die Informationen der Fehlerprotokolldatei"
                    If File.Exists(AppData & "Logfiles\fehler.log") Then
                        Drop(1) = AppData & "Logfiles\fehler.log"
                        Anhänge.Add(AppData & "Logfiles\fehler.log")
                    End If
                End If
            End If
            If AutoStartMailbetreff = "" Then AutoStartMailbetreff = "FileLogger Synchronisation"
            ' A configured SMTP server is used; otherwise the mail goes through MapiMail. Each
            ' send's Versandmeldung is logged afterwards.
            If cmdSmtpServer <> "" Then

                Dallemex.MAPI.EmailSenden(AutoStartMailbetreff, Mailtext, cmdEmailTo1, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, Anhänge)

            Else
                MapiMail(AutoStartMailbetreff, Mailtext, cmdEmailTo1, Anhänge)
            End If
            Schreibe(MeinLogfile, "E-Mail-Versand Logfile: " & Dallemex.MAPI.Versandmeldung, False, True, False, False)

            ' Without cmdEmailTo2Error, the second recipient gets exactly the same body and
            ' attachments as the first.
            If cmdEmailTo2 <> "" And cmdEmailTo2Error = False Then
                If cmdSmtpServer <> "" Then
                    Dallemex.MAPI.EmailSenden(AutoStartMailbetreff, Mailtext, cmdEmailTo2, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, Anhänge)

                Else
                    MapiMail(AutoStartMailbetreff, Mailtext, cmdEmailTo2, Anhänge)
                End If
                Schreibe(MeinLogfile, "E-Mail-Versand Logfile: " & Dallemex.MAPI.Versandmeldung, False, True, False, False)
            End If
            ' With cmdEmailTo2Error, the second recipient gets an error mail instead, only after a run
            ' with errors.
            If cmdEmailTo2 <> "" And cmdEmailTo2Error = True And cmdFehler = True And cmdFehlerLogSeparat = False Then
                If File.Exists(AppData & "Logfiles\fehler.log") Then
                    AnhängeFehler.Add(AppData & "Logfiles\fehler.log")
                    Drop(1) = AppData & "Logfiles\fehler.log"
                End If
                If cmdSmtpServer <> "" Then
                    Dallemex.MAPI.EmailSenden("Fehler bei " & AutoStartMailbetreff, Mailtext, cmdEmailTo2, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, AnhängeFehler)

                Else
                    MapiMail("Fehler bei " & AutoStartMailbetreff, Mailtext, cmdEmailTo2, AnhängeFehler)
                End If
                Schreibe(MeinLogfile, "E-Mail-Versand Errorlog: " & Dallemex.MAPI.Versandmeldung, False, True, False, False)
            End If
            ' In separate mode the error mail uses MailtextFehler and carries only the error log,
            ' and only if attachments are enabled.
            If cmdFehler = True And cmdFehlerLogSeparat = True Then
                If cmdAnhangLogfile = True Then
                    If File.Exists(AppData & "Logfiles\fehler.log") Then
                        AnhängeFehler.Add(AppData & "Logfiles\fehler.log")
                        Drop(1) = AppData & "Logfiles\fehler.log"
                    End If
                End If

                If cmdSmtpServer <> "" Then
                    Dallemex.MAPI.EmailSenden("Fehler bei FileLogger " & AutoStartMailbetreff, MailtextFehler, cmdEmailTo1, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, AnhängeFehler)

                Else
                    MapiMail("Fehler bei FileLogger " & AutoStartMailbetreff, MailtextFehler, cmdEmailTo1, AnhängeFehler)
                End If
                Schreibe(MeinLogfile, "E-Mail-Versand Errorlog: " & Dallemex.MAPI.Versandmeldung, False, True, False, False)
                If cmdEmailTo2 <> "" And cmdEmailTo2Error = True Then
                    If cmdSmtpServer <> "" Then
                        Dallemex.MAPI.EmailSenden("Fehler bei " & AutoStartMailbetreff, MailtextFehler, cmdEmailTo2, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, AnhängeFehler)

                    Else
                        MapiMail("Fehler bei " & AutoStartMailbetreff, MailtextFehler, cmdEmailTo2, AnhängeFehler)
                    End If
                    Schreibe(MeinLogfile, "E-Mail-Versand Errorlog: " & Dallemex.MAPI.Versandmeldung, False, True, False, False)
                End If
            End If

            ' The first character of cmdDriveNeu is taken as the drive letter. The result is
            ' treated as bytes and divided by 1024 three times, so 5368709120 gives 5. With
            ' cmdFreespace 10 that is below the limit, so the warning is logged and mailed.
            If cmdFreespace > 0 And cmdDriveNeu <> "" Then
                Dim FreiesGiga As Single

                FreiesGiga = FreierSpeicherplatz(cmdDriveNeu.Substring(0, 1))

                FreiesGiga = FreiesGiga / 1024 / 1024 / 1024

                If FreiesGiga < cmdFreespace Then
                    Mailtext = "Das Speicherplatzlimit von " & cmdFreespace & " GB auf Laufwerk " & cmdDriveNeu & " wurde unterschritten. Auf dem Zieldatenträger sind noch " & Math.Round(FreiesGiga, 2) & " GB freier Speicherplatz verfügbar"
                    Schreibe(MeinLogfile, Mailtext, True, False, False, False)
                    ' The SMTP path sends the warning without attachments, while the MapiMail path
                    ' passes the log attachments collected above.
                    If cmdSmtpServer <> "" Then
                        Dallemex.MAPI.EmailSenden("FileLogger: Speicherplatzlimit", Mailtext, cmdEmailTo1, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, Nothing)

                    Else
                        MapiMail("FileLogger: Speicherplatzlimit", Mailtext, cmdEmailTo1, Anhänge)
                    End If
                    ' The second recipient gets the space warning only when cmdEmailTo2Error is
                    ' set.
                    If cmdEmailTo2 <> "" And cmdEmailTo2Error = True Then
                        If cmdSmtpServer <> "" Then
                            Dallemex.MAPI.EmailSenden("FileLogger: Speicherplatzlimit", Mailtext, cmdEmailTo2, cmdEmailTo1, cmdSmtpServer, cmdUser, cmdPasswort, Nothing)

                        Else
                            MapiMail("FileLogger: Speicherplatzlimit", Mailtext, cmdEmailTo2, Anhänge)
                        End If
                    End If
                End If
            End If
        End If

        ' These closing lines are written on every call, with or without mail, and mark the end of
        ' the run in the log.
        Schreibe(MeinLogfile, "Synchronisation abgeschlossen", True, True, False, False)
        Schreibe(MeinLogfile, "########################################################################################", True, False, False, False)
        Schreibe(MeinLogfile, "", False, True, False, False)
    End Sub
#End Region


#Region "Verknüpfung erstellen"
    Private Sub MenüVerknüpfungErstellen_Click(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) _
                                                   Handles MenüVerknüpfungErstellen.Click
        ' The menu item and the context menu item both go through the same routine.
        VerknüpfungErstellen()
    End Sub
    Private Sub CMenüVerknüpfungErstellen_Click(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) _
                                                    Handles CMenüVerknüpfungErstellen.Click

        VerknüpfungErstellen()

    End Sub
    Sub VerknüpfungErstellen()
        Dim SelectedProfile As String = ""
        ' SelectedNode is Nothing when no profile is selected; the exception is swallowed and the
        ' empty name makes the routine do nothing.
        Try
            SelectedProfile = TreeViewProfile.SelectedNode.Text
        Catch ex As Exception

        End Try

        If SelectedProfile <> "" Then
            Dim par As String

            ' fll.exe receives the data source, the profile id from the node's Tag and the visible
            ' profile name as /db:, /profil: and /profilname: switches.
            par = "/db:" & DataSource
            par &= " /profil:" & TreeViewProfile.SelectedNode.Tag
            par &= " /profilname:" & TreeViewProfile.SelectedNode.Text

            Shell(Arbeitsverzeichnis & "fll.exe " & par, AppWinStyle.NormalFocus)

        End If
    End Sub
#End Region


#Region "Menü Extras"
    Private Sub MenüExtras_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                    Handles MenüExtras.Click

        ' The path is relative, so the check depends on the current working directory.
        MenüLiveUpdate.Enabled = File.Exists("liveupdate.exe")

        Dim Sperrdatei As String

        ' The lock file name is the lowercased data source with .mdb replaced by .ldb, for example
        ' Profile.MDB giving profile.ldb. If that file exists, the database counts as open and
        ' maintenance is disabled.
        Sperrdatei = Replace(LCase(DataSource), ".mdb", ".ldb")

        If File.Exists(Sperrdatei) Then
            MenüDatenbankwartung.Enabled = False
        Else
            MenüDatenbankwartung.Enabled = True
        End If
    End Sub
#End Region


End Class
