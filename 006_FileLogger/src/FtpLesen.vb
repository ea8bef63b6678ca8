' Loads one profile's connection settings from the database, then, on the form's first activation,
' logs in to an FTP or SFTP server. It walks the configured remote folder, and its subfolders when
' the profile is recursive, writing one quoted, semicolon-separated line per non-ignored file to
' file number 1 via PrintLine. Login retries wait for a timer tick that sets a flag, and reading
' errors trigger reconnects up to a limit. Load sets myAbbruch True and only a complete read
' clears it, so every failure or cancellation closes the dialog with Cancel; the Abbruch flag is
' polled by the wait loop and the folder walk.
Option Strict Off
Imports Database
Imports FileLoggerRuntime
Imports Dallemex

Public Class FtpLesen
    ''' <summary>
    ''' Separate from Abbruch: FormClosing reads only this flag to choose between Cancel and OK.
    ''' </summary>
    Private myAbbruch As Boolean
    Private FtpPort As String = ""
    Private FtpTimeout As String = ""
    Private FTPConnectModus As String = ""
    Private FtpTransfertyp As String = ""
    Private FtpLoeschen As String = ""
    ''' <summary>
    ''' Set by TimerFtpLogin_Tick to end the wait between login attempts.
    ''' </summary>
    Private LoginNochmal As Boolean
    ''' <summary>
    ''' Activated fires whenever the form regains focus, so this flag keeps login and reading to a
    ''' single run.
    ''' </summary>
    Private FormStart As Boolean
    ''' <summary>
    ''' Zielordner is the remote folder currently being listed; the two Root fields keep the profile
    ''' values so paths relative to the root can be derived.
    ''' </summary>
    Private Quellordner As String
    Private QuellordnerRoot As String
    Private Zielordner As String
    Private ZielordnerRoot As String
    ''' <summary>
    ''' Counts reconnects in DateienLesen; it is reset once a folder listing has been fetched, so
    ''' the limit applies to consecutive failures.
    ''' </summary>
    Private FtpLoop As Integer
    Private rekursiv As Boolean

    Private Sub ButtonAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        ' Setting Abbruch makes a running login wait or folder walk stop; myAbbruch stays True, so
        ' closing yields Cancel.
        Abbruch = True
        FtpLogout()
        Me.Close()
    End Sub

    Private Sub FtpLesen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If FormStart = True Then Return
        FormStart = True
        If FtpLogin() = True Then
            If DateienLesen() = True Then
                FtpLogout()
                ' The only path that clears myAbbruch, so OK is returned only after the whole tree
                ' was read and written.
                myAbbruch = False
                Me.Close()
                Return
            Else
                FtpLogout()
                Me.Close()
            End If
        Else
            FtpLogout()
            Me.Close()
        End If
    End Sub

    Private Sub FtpLesen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If myAbbruch = True Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FtpLesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FormStart = False
        Dallemex.Formular.Zentrieren(Me)
        ' Reads the first row returned for MyProfilId.
        Datenbank.Sql("select * from Profile where profil_id= " & MyProfilId)
        Datenbank.DSO1("", True)
        Datenbank.Ds1.Read()
        myFtpHost = ""
        myFtpUser = ""
        myFtpPasswort = ""
        myFtpHost = Datenbank.Ds1.Item("ftp_host")
        myFtpUser = Datenbank.Ds1.Item("ftp_user")
        FtpPort = Datenbank.Ds1.Item("ftp_port")
        Sftp = Datenbank.Ds1.Item("sftp")
        ' The profile holds seconds; with Option Strict Off the product is stored as text, e.g. 30
        ' becomes "30000" milliseconds.
        FtpTimeout = Datenbank.Ds1.Item("ftp_timeout") * 1000
        FTPConnectModus = Datenbank.Ds1.Item("ftp_connectmode")
        FtpTransfertyp = Datenbank.Ds1.Item("ftp_transfertyp")
        FtpLoeschen = Datenbank.Ds1.Item("ftp_loeschen")
        Quellordner = Datenbank.Ds1.Item("quellordner")
        QuellordnerRoot = Datenbank.Ds1.Item("quellordner")
        Zielordner = Datenbank.Ds1.Item("zielordner")
        ' An anonymous login whose target is "./" lists "incoming/" instead, and ZielordnerRoot
        ' takes the adjusted value.
        If LCase(myFtpUser) = "anonymous" And Zielordner = "./" Then Zielordner = "incoming/"
        ZielordnerRoot = Zielordner
        rekursiv = Datenbank.Ds1.Item("rekursiv")
        ' These re-reads sit in Try blocks, so a failure keeps the value already read above; a
        ' password that cannot be read or decrypted stays empty.
        Try
            myFtpHost = Datenbank.Ds1.Item("Ftp_Host")
        Catch ex As Exception
        End Try
        Try
            myFtpUser = Datenbank.Ds1.Item("Ftp_User")
        Catch ex As Exception
        End Try
        Try
            myFtpPasswort = Datenbank.Ds1.Item("Ftp_Passwort")
            myFtpPasswort = Dallemex.MyStrings.Entschlüsseln(myGUID, myFtpPasswort)
        Catch ex As Exception
        End Try
        myAbbruch = True
    End Sub

    Private Function FtpLogin() As Boolean
        Dim i As Integer = 0
        ' The Login dialog appears only when host, user or password is empty for a non-anonymous
        ' user, so anonymous logins go ahead even without a password.
        If (myFtpHost = "" Or myFtpUser = "" Or myFtpPasswort = "") AndAlso LCase(myFtpUser) <> "anonymous" Then
            Login.FtpHost.Text = myFtpHost
            Login.FtpUser.Text = myFtpUser
            Login.FtpPasswort.Text = myFtpPasswort
            If Login.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Abbruch = True
                Return False
            End If
        End If
        ' Each pass is one connection attempt; i numbers them in the title bar.
        Do
            LoginNochmal = False
            i += 1
            Text = "Login " & i & ". Versuch"
            Standard.Doevent(0)
            Try
                With SecureFTPConnection
                    .ServerAddress = myFtpHost
                    .UserName = myFtpUser
                    .Password = myFtpPasswort
                    .Timeout = FtpTimeout
                    .DeleteOnFailure = True
                    .CommandEncoding = System.Text.Encoding.GetEncoding("ISO-8859-1")
                    ' Only active mode sets ServerPort from the profile; a value matching neither
                    ' constant leaves the connection's current mode.
                    Select Case FTPConnectModus
                        Case Deklarationen.FtpProperties.ConnectmodusPassiv
                            .ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                        Case Deklarationen.FtpProperties.ConnectmodusActiv
                            .ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                            .ServerPort = FtpPort
                    End Select
                    Select Case FtpTransfertyp
                        Case Deklarationen.FtpProperties.TransfertypAscii
                            .TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.ASCII
                        Case Deklarationen.FtpProperties.TransfertypBinary
                            .TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                    End Select

                    ' The protocol follows the profile's sftp column.
                    .Protocol = If(Sftp, EnterpriseDT.Net.Ftp.FileTransferProtocol.SFTP, EnterpriseDT.Net.Ftp.FileTransferProtocol.FTP)
                    .Connect()
                End With
                Return True
            Catch ex As Exception
                ' Attempts 1 to 3 log the error, flag it in the ini file and wait for the timer
                ' before retrying; the fourth failure shows a message and gives up, so there are
                ' at most four attempts.
                If i <= 3 Then
                    Logfile.Schreibe(MeinLogfile, "Login " & i & ". Versuch - " & ex.Message, True, True, False, True)
                    Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                    FtpLogout()
                    TimerFtpLogin.Enabled = True
                    ' Pumps events until the timer tick or a cancel, keeping the form responsive
                    ' while waiting.
                    Do Until LoginNochmal = True
                        If Abbruch = True Then Exit Do
                        Doevent(0)
                    Loop
                    TimerFtpLogin.Enabled = False

                    If Abbruch = True Then
                        FtpLogout()
                        Return False
                    End If
                Else
                    Dallemex.Meldung.Msg(ex.Message, Dallemex.Meldung.Stil.Vollkreuz, Dallemex.Meldung.Buttons.OK, Dallemex.Meldung.ButtonDefault.Button1, "Login nicht möglich.", "", False, "", False)
                    Logfile.Schreibe(MeinLogfile, "Login nicht möglich: " & ex.Message, True, True, False, True)
                    Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                    FtpLogout()
                    Return False
                End If
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Close errors are swallowed and True is always returned, so callers may invoke it even when
    ''' no connection is open.
    ''' </summary>
    Public Function FtpLogout()
        Try
            SecureFTPConnection.Close()
        Catch ex As Exception
        End Try
        Return True
    End Function

    Private Sub TimerFtpLogin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerFtpLogin.Tick
        LoginNochmal = True
    End Sub

    Public Function DateienLesen()
        ' The FtpOrdner list serves as a first-in, first-out queue: item 0 is the folder being
        ' listed, subfolders are appended, and item 0 is removed once it has been listed, giving a
        ' breadth-first walk.
        FtpOrdner.Items.Clear()
        FtpOrdner.Items.Add(Zielordner)
        Dim datei As EnterpriseDT.Net.Ftp.FTPFile
        Dim dateien() As EnterpriseDT.Net.Ftp.FTPFile
        Dim sb As New System.Text.StringBuilder
        Do
            If InStr(ZielordnerRoot, "null") = 0 Then
                Text = "Lese " & ZielordnerRoot
            End If
            Try
                Do While FtpOrdner.Items.Count > 0
                    Logfile.Schreibe(MeinLogfile, "Lese " & FtpOrdner.Items.Item(0), False, False, True, False)
                    Zielordner = FtpOrdner.Items.Item(0)
                    ' Shows the folder relative to the root, replacing only the first,
                    ' case-sensitive occurrence of ZielordnerRoot.
                    LabelOrdner.Text = Replace(Zielordner, ZielordnerRoot, "", 1, , CompareMethod.Binary)
                    Doevent(0)
                    dateien = SecureFTPConnection.GetFileInfos(Zielordner)
                    FtpLoop = 0
                    For Each datei In dateien
                        If Abbruch = True Then
                            Return False
                        End If
                        ' "." and ".." are skipped so the walk never re-queues the current or
                        ' parent folder; other folders are queued with a trailing "/" only when
                        ' rekursiv is set.
                        If datei.Dir = True Then
                            Select Case datei.Name
                                Case "."
                                Case ".."
                                Case Else
                                    If rekursiv = True Then
                                        ' cmdIgnoreFalse only decides the second argument passed
                                        ' to ignoriere.
                                        If cmdIgnoreFalse = False Then
                                            If Not ignoriere(FtpOrdner.Items(0) & datei.Name, False) Then
                                                FtpOrdner.Items.Add(FtpOrdner.Items(0) & datei.Name & "/")
                                                LabelOrdner.Text = Replace(Zielordner & datei.Name, ZielordnerRoot, "", 1, , CompareMethod.Binary)
                                                Doevent(0)
                                            End If
                                        Else
                                            If Not ignoriere(FtpOrdner.Items(0) & datei.Name, True) Then
                                                FtpOrdner.Items.Add(FtpOrdner.Items(0) & datei.Name & "/")
                                                LabelOrdner.Text = Replace(Zielordner & datei.Name, ZielordnerRoot, "", 1, , CompareMethod.Binary)
                                                Doevent(0)
                                            End If
                                        End If
                                    End If
                            End Select
                        Else
                            Quellordner = QuellordnerRoot
                            ' Appends the part of the remote path below the root, e.g. root
                            ' "/data/" and current folder "/data/a/b/" add "a/b/" to
                            ' QuellordnerRoot.
                            Quellordner = Quellordner & Zielordner.Substring(Len(ZielordnerRoot))
                            Quellordner = Dallemex.MyStrings.Backslash(Quellordner, False, False, False)
                            If Not ignoriere(Dallemex.MyStrings.Backslash(Zielordner, False, False, False) & datei.Name, False) Then
                                ' Seven quoted fields joined by ";": profile id, local folder,
                                ' file name, remote folder, file name again, modification time
                                ' with seconds forced to 00, and size, ending with CRLF.
                                sb.Append(Chr(34) & MyProfilId & Chr(34) & ";" & Chr(34) & Quellordner & Chr(34) & ";" & Chr(34) & datei.Name & Chr(34) & ";" & Chr(34) & Dallemex.MyStrings.Backslash(Zielordner, False, False, False) & Chr(34) & ";" & Chr(34) & datei.Name & Chr(34) & ";" & Chr(34) & Format(datei.LastModified, "dd.MM.yyyy HH:mm:00") & Chr(34) & ";" & Chr(34) & datei.Size & Chr(34) & vbCrLf)
                            End If
                        End If
                    Next
                    ' Dequeues the folder only after all its entries were handled, so after an
                    ' error item 0 is still the failing folder.
                    FtpOrdner.Items.RemoveAt(0)
                Loop
                ' The lines are written in one call once the queue is empty, so any earlier
                ' failure leaves the output untouched.
                PrintLine(1, sb.ToString)
                FtpLogout()
                Return True
            Catch ex As Exception
                ' A missing folder shows a message and returns False, so the dialog closes
                ' with Cancel and the collected entries are not written.
                If InStr(LCase(ex.Message), "no such file or directory") <> 0 Then
                    Dallemex.Meldung.Fehlermeldung(ex.Message)
                    Return False
                Else
                    ' Other errors reconnect and rerun the outer loop, resuming at the queued
                    ' folder; FtpLoop 0 to 5 allows six reconnects, and the seventh consecutive
                    ' failure is reported.
                    If FtpLoop <= 5 Then
                        FtpLoop += 1
                        FtpLogout()
                        ' A cancel or a failed new login stops the read with False.
                        If Abbruch = True OrElse FtpLogin() = False Then
                            Return False
                        End If
                    Else
                        Logfile.Schreibe(MeinLogfile, "Fehler beim Lesen des Ordners: " & Zielordner & " - " & ex.Message, False, True, False, True)
                        Ini.IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                        Dallemex.Meldung.Msg(ex.Message, Dallemex.Meldung.Stil.Vollkreuz, Dallemex.Meldung.Buttons.OK, Dallemex.Meldung.ButtonDefault.Button1, "Fehler beim Lesen des Ordners: " & Zielordner, "", False, "", False)
                        FtpLogout()
                        Return False
                    End If
                End If
            End Try
        Loop
    End Function
End Class
