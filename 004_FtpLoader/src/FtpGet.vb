Imports Dallemex
Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports EnterpriseDT.Net.Ftp
Imports System.Threading

''' <summary>
''' Transfers files between a local folder and an SFTP server in either direction and shows progress
''' on this form. Both directions work in two passes. First they write a CSV work list to FtpCsv,
''' one quoted line per file with path, size and timestamp. Then StartDownload or StartUpload reads
''' that list back and transfers one entry at a time, so the list and DateiGesamt must be complete
''' before the second pass starts. Remote listing queues subfolders in Verzeichnisse for
''' LeseRemotepath_rekursiv to drain. The byte and file counters feed the BytesTransferred handler,
''' and the Abbruch flag set by the cancel buttons is polled between files and during transfers.
''' </summary>
Public Class FtpGet
    ''' <summary>
    ''' Incremented once for each call to LeseRemotepath, including the root folder; reset to zero
    ''' in Load.
    ''' </summary>
    Dim AnzahlOrdner As Long
    ''' <summary>
    ''' Counts remote files accepted into the work list; reset to zero in Load.
    ''' </summary>
    Dim AnzahlDateien As Long
    ''' <summary>
    ''' Only ever used as a base date. Its default value is midnight, so adding the elapsed seconds
    ''' and formatting the result as HH:mm:ss shows the elapsed time as a clock reading.
    ''' </summary>
    Dim LadezeitAktuell As Date
    ''' <summary>
    ''' Estimated remaining seconds, recomputed on every progress event.
    ''' </summary>
    Dim LadezeitRest As Long
    ''' <summary>
    ''' Size of the file now in transfer, taken from the CSV; it is the denominator shown in the
    ''' per-file counter.
    ''' </summary>
    Dim BytesDatei As Long
    Dim Startzeit As Date
    ''' <summary>
    ''' One-based position of the current file in the work list; shown as "n von DateiGesamt".
    ''' </summary>
    Dim AktuelleDatei As Long
    ''' <summary>
    ''' Accumulator for hole_alle_dateien. It is never cleared there, so repeated calls keep adding
    ''' to it.
    ''' </summary>
    Public ArrayFiles() As String
    ''' <summary>
    ''' Bytes of files already finished. The progress handler adds the running byte count of the
    ''' current file to this value.
    ''' </summary>
    Public BytesÜbertragen As Long

#Region "##### D O W N L O A D #####"

    ''' <summary>
    ''' Upload starten
    ''' </summary>
    Sub UploadStart()

        Dim Suchtiefe As IO.SearchOption
        Dim temp_datei As String

        ' Decides whether the local scan also walks subfolders.
        If FtpRekursiv Then
            Suchtiefe = IO.SearchOption.AllDirectories
        Else
            Suchtiefe = IO.SearchOption.TopDirectoryOnly
        End If

        ' Both totals are rebuilt by the scan below. DateiGesamt later sizes the array that
        ' StartUpload reads the list into.
        BytesGesamt = 0
        DateiGesamt = 0

        ' Output mode truncates the CSV, so only this scan's entries remain. File number 1 must be
        ' closed before StartUpload reopens it for input.
        FileOpen(1, FtpCsv, OpenMode.Output)

        For Each temp_datei In IO.Directory.GetFiles(FtpLocalPath, "*.*", Suchtiefe)
            ' Example line for a 1200-byte file: "C:\data\a.txt";"1200";"dd.MM.yyyy HH:mm:ss",
            ' with the file's own timestamp filled in.
            PrintLine(1, """" & temp_datei & """;""" & FileLen(temp_datei) & """;""" & Format(FileDateTime(temp_datei), "dd.MM.yyyy HH:mm:ss") & """")
            BytesGesamt = BytesGesamt + FileLen(temp_datei)
            DateiGesamt = DateiGesamt + 1
        Next

        FileClose()

        ' StartUpload opens its own connection. Logout runs on both outcomes before the result is
        ' passed on.
        If StartUpload() Then
            Logout()
            FtpLoaderResult(True)
        Else
            Logout()
            FtpLoaderResult(False)
        End If

    End Sub

    ''' <summary>
    ''' Download starten
    ''' </summary>
    Sub DownloadStart()

        ' The totals start at zero because LeseRemotepath adds every accepted remote file to them.
        BytesGesamt = 0
        DateiGesamt = 0

        ' Opening for Output and closing at once leaves an empty CSV. LeseRemotepath then appends
        ' one line per file.
        FileOpen(1, FtpCsv, OpenMode.Output)
        FileClose()

        If FtpLogin(FtpHost, FtpUser, FtpPasswort) Then

            ' Counts the root folder. LeseRemotepath reads only this one level and queues any
            ' subfolders it finds in Verzeichnisse.
            AnzahlOrdner = AnzahlOrdner + 1
            If LeseRemotepath(FtpRemotePath) Then

                If Abbruch = True Then
                    SchreibeLog("Transfer durch User abgebrochen", False, True)
                    Logout()
                    FtpLoaderResult(False)
                End If

                ' The queued subfolders are only read when recursion is on. Otherwise they stay in
                ' the list unread.
                If FtpRekursiv Then
                    If LeseRemotepath_rekursiv() = False Then
                        Logout()
                        FtpLoaderResult(False)
                    End If
                End If

            Else
                Logout()
                FtpLoaderResult(False)
            End If
        Else
            Logout()
            FtpLoaderResult(False)
        End If

        ' StartDownload does not log in itself. It uses the connection opened by FtpLogin above.
        If StartDownload() Then
            Logout()
            FtpLoaderResult(True)
        Else
            Logout()
            FtpLoaderResult(False)
        End If

    End Sub

    ''' <summary>
    ''' Download starten
    ''' </summary>
    Function StartDownload() As Boolean

        Dim Anzahl, i As Long
        Dim retries As Integer
        Dim Zeile As String
        Dim FtpDateien() As String
        Dim Felder() As String

        ' Sets the form caption for the download direction.
        Text = "sFTPLoader (Download)"

        ' The array has exactly DateiGesamt slots, one per CSV line. With zero files, ReDim to -1
        ' gives an empty array, the loop never runs, and True is returned.
        ReDim FtpDateien(DateiGesamt - 1)
        Anzahl = 0
        i = 0
        BytesÜbertragen = 0
        AktuelleDatei = 0

        Startzeit = Now

        ' The whole list is read into memory before any transfer starts.
        FileOpen(1, FtpCsv, OpenMode.Input)
        While Not EOF(1)
            FtpDateien(Anzahl) = LineInput(1)
            Anzahl = Anzahl + 1
        End While
        FileClose()

        For Each Zeile In FtpDateien

' After a reconnect the code jumps back here with Zeile unchanged, so the same file is attempted
' again.
retry:

            i = 0

            Try
                ' Removing every quote leaves path;size;timestamp, so Felder(0) is the remote
                ' path, Felder(1) the size and Felder(2) the timestamp.
                Do While InStr(Zeile, """") <> 0
                    Zeile = Replace(Zeile, """", "",,,CompareMethod.Binary)
                Loop

                Felder = Split(Zeile, ";",,CompareMethod.Binary)

                SchreibeLog("Download " & Felder(0), , False)

                Label1.Text = "Übertrage " & Path.GetFileName(Felder(0))

                BytesDatei = Felder(1)
                AktuelleDatei = AktuelleDatei + 1


                ' The local target folder is FtpLocalPath joined to the remote folder. For
                ' example, remote "/in/sub/a.txt" with FtpLocalPath "C:\data" gives
                ' "C:\data\in\sub", and the file is saved as "C:\data\in\sub\a.txt".
                If IO.Directory.Exists(FtpLocalPath & Path.GetDirectoryName(Felder(0))) = False Then
                    IO.Directory.CreateDirectory(FtpLocalPath & Path.GetDirectoryName(Felder(0)))
                End If

                SecureFTPConnection.DownloadFile(FtpLocalPath & Path.GetDirectoryName(Felder(0)) & "\" & Path.GetFileName(Felder(0)), Felder(0))

                ' The remote file is deleted only after its download call has returned without an
                ' exception.
                If FtpDelete Then SecureFTPConnection.DeleteFile(Felder(0))

                ' Resetting here means the limit counts failures in a row since the last
                ' successful file, not failures in total.
                retries = 0

                ' The size is added only after the file completes, so the progress handler never
                ' counts a file twice.
                BytesÜbertragen = BytesÜbertragen + Felder(1)

                If Abbruch = True Then
                    Return False
                End If
            Catch Ex As Exception

                ' The first failure sets the counter to 1 and reconnects. The fourth failure in a
                ' row makes it 4, which is more than 3, so the method gives up. That allows one
                ' attempt plus three retries.
                retries = retries + 1
                If retries > 3 Then
                    SchreibeLog("Fehler beim FTP-Transfer: " & Ex.Message, , True)
                    Return False
                End If

                If Abbruch = True Then
                    Return False
                Else
                    ' The connection is rebuilt before the retry. Startzeit is reset so speed and
                    ' remaining time are measured from the reconnect.
                    Logout()
                    If FtpLogin(FtpHost, FtpUser, FtpPasswort) Then
                        Startzeit = Now
                        GoTo retry
                    Else
                        SchreibeLog("Fehler beim FTP-Transfer: " & Ex.Message, , True)
                        Return False
                    End If
                End If

            End Try

        Next Zeile

        Return True

    End Function

    ''' <summary>
    ''' Upload starten
    ''' </summary>
    Function StartUpload() As Boolean

        Dim Anzahl, i As Long
        Dim retries As Integer
        Dim Zeile As String
        Dim FtpDateien() As String
        Dim Felder() As String
        Dim remote_path As String = ""

        Text = "sFTPLoader (Upload)"

        ' Unlike the download path, the upload logs in here, after the local scan.
        If Not FtpLogin(FtpHost, FtpUser, FtpPasswort) Then Return False

        ReDim FtpDateien(DateiGesamt - 1)
        Anzahl = 0
        i = 0
        retries = 0
        BytesÜbertragen = 0
        AktuelleDatei = 0

        Startzeit = Now

        FileOpen(1, FtpCsv, OpenMode.Input)
        While Not EOF(1)
            FtpDateien(Anzahl) = LineInput(1)
            Anzahl = Anzahl + 1
        End While
        FileClose()

        For Each Zeile In FtpDateien

retry:

            i = 0

            Try

                Do While InStr(Zeile, """") <> 0
                    Zeile = Replace(Zeile, """", "",,,CompareMethod.Binary)
                Loop

                Felder = Split(Zeile, ";",,CompareMethod.Binary)

                SchreibeLog("Upload " & Felder(0), , False)

                Label1.Text = "Übertrage " & Path.GetFileName(Felder(0))

                BytesDatei = Felder(1)
                AktuelleDatei = AktuelleDatei + 1

                ' The remote folder comes from the local file's folder with FtpLocalRoot removed
                ' by plain text replacement. Every occurrence of that text is removed, not only a
                ' leading one.
                remote_path = Path.GetDirectoryName(Felder(0))

                remote_path = Replace(remote_path, FtpLocalRoot, "",,,CompareMethod.Binary)
                remote_path = Backslash(remote_path, True, False, False)

                ' When a remote base path is set, it is put in front of the relative folder.
                If FtpRemotePath <> "" Then
                    remote_path = Backslash(FtpRemotePath, True, False, False) & remote_path
                End If

                Dim directory As String = ""

                ' Folders are created one level at a time. For "in/sub/", the calls are
                ' CreateDirectory("in") and then CreateDirectory("in/sub"). Empty parts from
                ' doubled or leading slashes are skipped, and errors such as an existing folder
                ' are ignored.
                If remote_path <> "" Then

                    Dim split_path() As String
                    Dim Teil As String

                    split_path = Split(remote_path, "/",,CompareMethod.Binary)

                    For Each Teil In split_path
                        If Teil <> "" Then
                            directory = directory & Teil

                            Try
                                SecureFTPConnection.CreateDirectory(directory)
                            Catch Ex As Exception

                            End Try
                            directory = directory & "/"
                        End If
                    Next

                End If

                ' The local path from the CSV is uploaded to the derived folder under the same
                ' file name.
                SecureFTPConnection.UploadFile(Felder(0), remote_path & Path.GetFileName(Felder(0)))

                BytesÜbertragen = BytesÜbertragen + Felder(1)

                retries = 0

                If Abbruch = True Then
                    Return False
                End If
            Catch Ex As Exception

                ' Unlike the download path, every failed attempt is logged before the retry
                ' counter is checked.
                SchreibeLog("Fehler beim FTP-Transfer: " & Ex.Message, , True)

                retries = retries + 1
                If retries > 3 Then
                    Return False
                End If

                If Abbruch = True Then
                    Return False
                Else
                    Logout()
                    If FtpLogin(FtpHost, FtpUser, FtpPasswort) Then
                        Startzeit = Now
                        GoTo retry
                    Else
                        SchreibeLog("Fehler beim FTP-Transfer: " & Ex.Message, , True)
                        Return False
                    End If
                End If

            End Try

        Next Zeile

        Return True

    End Function

#End Region

#Region "##### LESE REMOTE AUS DATEI #####"

    '---------------------------------------------------------------
    ' Neue Funktion zum Ermitteln FTP-Remote get / delete
    ' Lesen der Remote Dateien
    '---------------------------------------------------------------
    Function LeseRemotepath(Ordner As String) As Boolean
        ' Lesen des übergebenen Remote-Ordners

        Dim FtpVerzeichnis() As FTPFile
        ' Lists a single remote folder, queues its subfolders and appends matching files to the
        ' CSV and the totals.
        Dim Zeile As FTPFile
        Dim Remotepath As String
        Dim Exclude, include As Boolean
        Dim include_word() As String
        Dim wort As String

        ' Pattern is a comma-separated word list, and a word in square brackets excludes matches.
        ' When Pattern is empty, include_word stays Nothing and every file is accepted.
        If Pattern <> "" Then include_word = Split(Pattern, ",")

        SchreibeLog("Lese " & Ordner, , True)

        Try

            FtpVerzeichnis = SecureFTPConnection.GetFileInfos(Ordner)

            For Each Zeile In FtpVerzeichnis

                ' Every entry except "." and ".." is added as "Ordner/Name" to the end of
                ' Verzeichnisse for the recursive pass.
                If Zeile.Dir = True Then ' Ordner

                    Select Case Zeile.Name
                        Case "."

                        Case ".."

                        Case Else
                            Verzeichnisse.Items.Add(Ordner & "/" & Zeile.Name)
                            DoEvent()
                    End Select

                Else ' Datei

                    ' The path is built with "/", and this string becomes Felder(0) for
                    ' StartDownload.
                    Remotepath = Ordner & "/" & Zeile.Name

                    If IsNothing(include_word) Then
                        BytesGesamt = BytesGesamt + Zeile.Size
                    Else

                        ' Matching is a case-insensitive substring test on the full remote path. A
                        ' file needs at least one plain word to match and no bracketed word to
                        ' match, and a bracketed match ends the loop at once. With Pattern
                        ' "csv,[old]", "/in/a.csv" is kept, "/in/old/a.csv" is dropped and
                        ' "/in/a.txt" is dropped. A pattern with only bracketed words drops every
                        ' file.
                        include = False
                        For Each wort In include_word
                            If wort.StartsWith("[") And wort.EndsWith("]") Then
                                exclude = True
                                wort = Replace(wort, "[", "",,,CompareMethod.Binary)
                                wort = Replace(wort, "]", "",,,CompareMethod.Binary)
                            Else
                                exclude = False
                            End If

                            If InStr(LCase(Remotepath), LCase(wort), CompareMethod.Binary) <> 0 Then
                                If exclude = False Then
                                    include = True
                                Else
                                    Remotepath = ""
                                    Exit For
                                End If
                            End If
                        Next
                        If include = False Then Remotepath = ""
                        If Remotepath <> "" Then BytesGesamt = BytesGesamt + Zeile.Size
                    End If


                    If Remotepath <> "" Then

                        DateiGesamt = DateiGesamt + 1

                        ' The CSV is opened in Append mode and closed again for each accepted
                        ' file.
                        FileOpen(1, FtpCsv, OpenMode.Append)
                        PrintLine(1, """" & Remotepath & """;""" & Zeile.Size & """;""" & Format(Zeile.LastModified, "dd.MM.yyyy HH:mm:ss") & """")
                        FileClose()

                        AnzahlDateien = AnzahlDateien + 1

                    End If

                End If

            Next

            Return True

        Catch ex As System.Exception
            ' An exception anywhere in the listing or loop ends this folder and returns False.
            ' Lines already appended stay in the CSV.
            SchreibeLog("Fehler beim Lesen des Ordners: " & Ordner & " - " & ex.Message,,True)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Works through Verzeichnisse as a queue. Each pass reads the first item and removes it only
    ''' if the read succeeded, while new subfolders are added at the end. The tree is therefore read
    ''' breadth-first until the list is empty, the user cancels, or a read fails.
    ''' </summary>
    Function LeseRemotepath_rekursiv() As Boolean

        Do While Verzeichnisse.Items.Count > 0
            AnzahlOrdner = AnzahlOrdner + 1
            If LeseRemotepath(Verzeichnisse.Items.Item(0)) Then
                Verzeichnisse.Items.Remove(Verzeichnisse.Items.Item(0))
                DoEvent()
            Else
                Meldung.Msg("Fehler beim Lesen des externen FTP-Ordners", Meldung.Stil.Achtung, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Return False
            End If

            If Abbruch = True Then
                SchreibeLog("Transfer durch User abgebrochen", False, True)
                Return False
            End If

        Loop

        Return True

    End Function

    ''' <summary>
    ''' Collects local file paths into ArrayFiles. A call with start False adds Ordner's own files.
    ''' Each subfolder's files are added by its parent's loop, and the recursive call with start
    ''' True then adds only deeper levels, so each file is added once.
    ''' </summary>
    Function hole_alle_dateien(Ordner As String, rekursiv As Boolean, Optional start As Boolean = False) As String()

        Dim TempVerzeichnis() As String
        Dim FileInfo() As String
        Dim i As Integer
        Dim alt As Integer

        If start = False Then
            FileInfo = IO.Directory.GetFiles(Ordner)
            If ArrayFiles Is Nothing Then
                ArrayFiles = FileInfo
            Else
                alt = ArrayFiles.Length
                ' Grows the array while keeping its contents. With 3 entries and 2 new files it is
                ' redimensioned to index 4 (length 5), and the new files are copied in from index
                ' 3. With no new files the length is unchanged.
                ReDim Preserve ArrayFiles(alt + FileInfo.Length - 1)
                FileInfo.CopyTo(ArrayFiles, alt)
            End If
        End If

        If rekursiv Then
            TempVerzeichnis = IO.Directory.GetDirectories(Ordner)

            For i = 0 To TempVerzeichnis.Length - 1
                FileInfo = IO.Directory.GetFiles(TempVerzeichnis(i))
                If ArrayFiles Is Nothing Then
                    ArrayFiles = FileInfo
                Else
                    alt = ArrayFiles.Length
                    ReDim Preserve ArrayFiles(alt + FileInfo.Length - 1)
                    FileInfo.CopyTo(ArrayFiles, alt)
                End If

                hole_alle_dateien(TempVerzeichnis(i), rekursiv, True)
            Next

        End If

        Return ArrayFiles

    End Function

#End Region

#Region "##### L O G I N #####"

    ''' <summary>
    ''' Einloggen auf ftp-server
    ''' </summary>
    ''' <param name="host">ftp-Server</param>
    ''' <param name="user">ftp-User</param>
    ''' <param name="passwort">ftp-Passwort</param>
    Private Function FtpLogin(ByVal host As String, ByVal user As String, ByVal passwort As String) As Boolean

        ' Makes up to three attempts. The label increments i, and the Catch jumps back while i is
        ' 1 or 2, so the third failure reports the error and logs out.
        Dim i As Integer = 0
logintry:
        i = i + 1

        DoEvent()

        SchreibeLog("Login " & i & ". Versuch")

        ' Aufbauen einer Verbindung zum FTP-Server
        Try
            ' All connection settings are applied again from the shared settings on every attempt.
            SecureFTPConnection.ServerAddress = host
            SecureFTPConnection.ServerPort = FtpPort
            SecureFTPConnection.UserName = user
            SecureFTPConnection.Password = passwort
            SecureFTPConnection.Protocol = EnterpriseDT.Net.Ftp.FileTransferProtocol.SFTP
            SecureFTPConnection.ServerValidation = EnterpriseDT.Net.Ftp.SecureFTPServerValidationType.None
            SecureFTPConnection.Timeout = FtpTimeout
            SecureFTPConnection.ConnectMode = FtpConnect
            SecureFTPConnection.TransferType = FtpTransfer
            SecureFTPConnection.DeleteOnFailure = True

            SecureFTPConnection.Connect()

            ' With status True, SchreibeLog writes the server's last reply code and text instead
            ' of a message.
            SchreibeLog("",True)

            Return True

        Catch ex As Exception

            If i <= 2 Then GoTo logintry

            SchreibeLog("Login fehlgeschlagen - " & ex.Message, , True)
            Meldung.Msg("Login fehlgeschlagen - " & ex.Message, Meldung.Stil.Achtung, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)

            'Trennen der Verbindung
            Logout()

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Ausloggen bei ftp-server
    ''' </summary>
    Sub Logout()

        SchreibeLog("Logout",, True)

        ' Trennen der Verbindung
        Try

            ' Errors from Close are ignored, so Logout can be called without a live connection, as
            ' happens after a failed login.
            SecureFTPConnection.Close()

        Catch ex As Exception

        End Try

        SchreibeLog("",True)

    End Sub

#End Region

#Region "##### L O G - F I L E #####"

    Sub SchreibeLog(ByVal text As String, Optional ByVal status As Boolean = False, Optional ByVal PrintLabel As Boolean = True)

        ' Opens the log in Append mode and closes it on each call. File number 99 keeps it apart
        ' from number 1, which the CSV code uses.
        FileOpen(99, FtpLogfile, OpenMode.Append) ' ===> Reporting beginnen

        If status = True Then


            Try
                PrintLine(99, Now & vbTab & SecureFTPConnection.LastValidReply.ReplyCode & " " & SecureFTPConnection.LastValidReply.ReplyText)
            Catch ex As Exception

            End Try


        Else

            ' An empty text writes a blank line to the log. Non-empty text is timestamped and,
            ' unless PrintLabel is False, also shown in Label1.
            If text <> "" Then
                PrintLine(99, Now & vbTab & text)

                If PrintLabel = True Then
                    Label1.Text = text
                End If

            Else
                PrintLine(99, "")
            End If

        End If

        FileClose(99)
        DoEvent()

    End Sub

#End Region

#Region "##### S e t u p #####"

    ''' <summary>
    ''' StatusBar und Labels initialisieren
    ''' </summary>
    Sub ftp_status_init()
        Text = "sFTPLoader"

        ' A width of zero shows an empty progress bar.
        status_value.Width = 0

        Label_Bytes.Text = ""
        Label_Datei.Text = ""
        Label_Zeit.Text = ""

        DoEvent()

    End Sub

#End Region

#Region "##### F t p   e v e n t s #####"

    ''' <summary>
    ''' e.ByteCount is the byte count reached so far in the current file. Adding BytesÜbertragen
    ''' gives the overall progress used in every display below.
    ''' </summary>
    Private Sub FtpConnection_BytesTransferred(sender As Object, e As BytesTransferredEventArgs) Handles SecureFTPConnection.BytesTransferred

        Label_Datei.Text = AktuelleDatei & " von " & DateiGesamt & " (" & Format(e.ByteCount, "#,##0") & " von " & Format(BytesDatei, "#,##0") & " Bytes)"
        ' Speed is total bytes divided by elapsed seconds, divided by 1024. For example, 2,048,000
        ' bytes after 20 seconds shows 100.0 KB/Sek.
        Label_Bytes.Text = Format(e.ByteCount + BytesÜbertragen, "#,##0") & " von " & Format(BytesGesamt, "#,##0") & " Bytes (" & Format((e.ByteCount + BytesÜbertragen) / CDbl(DateDiff(DateInterval.Second, Startzeit, Now)) / 1024, "#,##0.0") & " KB/Sek)"

        ' The bar width is proportional to progress. At half of BytesGesamt and a Label1 width of
        ' 400, the bar is 200 wide.
        status_value.Width = CInt(Label1.Width * (e.ByteCount + BytesÜbertragen) / BytesGesamt)

        ' The percentage text appears only from 8 percent upwards; below that the bar shows no
        ' text.
        If Int(100 * (e.ByteCount + BytesÜbertragen) / BytesGesamt) > 7 Then
            status_value.Text = Int(100 * (e.ByteCount + BytesÜbertragen) / BytesGesamt) & "%"
        Else
            status_value.Text = ""
        End If

        Label_Zeit.Text = Format(DateAdd(DateInterval.Second, CDbl(DateDiff(DateInterval.Second, Startzeit, Now)), LadezeitAktuell), "HH:mm:ss")

        ' Remaining time is remaining bytes times elapsed seconds, divided by bytes done,
        ' truncated, plus 2. For 10,000,000 total bytes with 2,500,000 done after 30 seconds, this
        ' is 90 + 2 = 92 seconds.
        LadezeitRest = Int(CDbl((BytesGesamt - (e.ByteCount + BytesÜbertragen)) * DateDiff(DateInterval.Second, Startzeit, Now)) / CDbl(e.ByteCount + BytesÜbertragen))
        LadezeitRest = LadezeitRest + 2

        ' If the estimated finish falls on another calendar day, the date and hour are shown.
        ' Otherwise more than 60 seconds shows HH:mm, 31 to 60 seconds shows HH:mm:ss, and 30 or
        ' fewer shows a seconds count. The 92-second example shows HH:mm.
        If Format(DateAdd(DateInterval.Second, CDbl(LadezeitRest), Now), "dd") <> Format(Now, "dd") Then
            Label_Zeit.Text = Label_Zeit.Text & " (fertig " & Format(DateAdd(DateInterval.Second, CDbl(LadezeitRest), Now), "dd.MM.yyyy") & " gegen " & Format(DateAdd(DateInterval.Second, CDbl(LadezeitRest), Now), "%H") & " Uhr)"
        Else

            Select Case LadezeitRest
                Case Is > 60
                    Label_Zeit.Text = Label_Zeit.Text & " (fertig " & Format(DateAdd(DateInterval.Second, CDbl(LadezeitRest), Now), "HH:mm") & " Uhr)"
                Case Is > 30
                    Label_Zeit.Text = Label_Zeit.Text & " (fertig " & Format(DateAdd(DateInterval.Second, CDbl(LadezeitRest), Now), "HH:mm:ss") & " Uhr)"
                Case Is <= 30
                    Label_Zeit.Text = Label_Zeit.Text & " (fertig in " & LadezeitRest & " Sek.)"
            End Select

        End If

        ' This is where a cancel request reaches a file that is still being transferred. Between
        ' files, the loops check Abbruch themselves.
        If Abbruch = True Then SecureFTPConnection.CancelTransfer()

        DoEvent()
    End Sub

#End Region

#Region "##### B u t t o n s #####"

    ''' <summary>
    ''' Sets Abbruch before closing, because the transfer loops and the progress handler only stop
    ''' by polling this flag.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Abbruch = True
        DoEvent()
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region

#Region "##### Form- Load / Shown #####"

    Private Sub FtpGet_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Centres the form on the primary monitor.
        Dim screen As Size = SystemInformation.PrimaryMonitorSize

        Me.Left = (screen.Width - Me.Width) / 2
        Me.Top = (screen.Height - Me.Height) / 2

        'Protokolldatei anlegen
        FileOpen(1, "ftp_read.log", OpenMode.Output)
        FileClose()

        ' Resets the cancel flag and the counters for this run.
        Abbruch = False
        AnzahlOrdner = 0
        AnzahlDateien = 0

        ftp_status_init()

    End Sub

    ''' <summary>
    ''' The transfer starts here, after the form is first shown. An FtpAction other than download or
    ''' upload, in any letter case, does nothing.
    ''' </summary>
    Private Sub FtpGet_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        DoEvent()

        Select Case LCase(FtpAction)
            Case "download"
                DownloadStart()
            Case "upload"
                UploadStart()
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Same steps as Cancel_Button_Click: set the flag, then close with a Cancel result.
    ''' </summary>
    Private Sub Abbrechen_Click(sender As Object, e As EventArgs) Handles Abbrechen.Click
        Abbruch = True
        DoEvent()
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub status_value_Click(sender As Object, e As EventArgs)

    End Sub
End Class
