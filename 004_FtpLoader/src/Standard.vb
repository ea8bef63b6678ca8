Imports EnterpriseDT.Net.Ftp
Imports Dallemex
Imports Dallemex.MyStrings
Imports Dallemex.Meldung
Imports Dallemex.MyIO
''' <summary>
''' Shared state for the whole loader: command-line parsing fills these public fields, the transfer
''' dialog and the result writer read them, and the updater mode builds a synthetic parameter string
''' that goes through the same parser.
''' </summary>
Module Standard
    'Allgemeine Variablen
    Public AktionResult As String
    Public Abbruch As Boolean
    Public ArrayFiles() As String
    Public MyGuid As String = "3d93e513-6380-454c-b760-2270cf81d8f5"
    'Kommandozeilenparameter Variablen
    Public FtpHost As String = "" 'Quelldatei
    Public FtpUser As String = "" 'Quelldatei
    Public FtpPasswort As String = "" 'Quelldatei
    ''' <summary>
    ''' Declared as String, so the initial 21 is held as the text "21", and a port parameter is
    ''' stored as given.
    ''' </summary>
    Public FtpPort As String = 21 'Port
    Public FtpConnect As FTPConnectMode = FTPConnectMode.PASV 'Verbindungsart
    Public FtpTransfer As FTPTransferType = FTPTransferType.BINARY 'Verbindungsart
    Public FtpAction As String = "" 'Verbindungsart
    Public FtpRemotePath As String = "" 'entlage ftp Pfad
    Public FtpLocalPath As String = "" 'entlage Zielpfad
    ''' <summary>
    ''' Keeps the local path exactly as passed, before the date subfolders are appended, so
    ''' LöscheAlteSicherung can scan the backup root rather than today's folder.
    ''' </summary>
    Public FtpLocalRoot As String = "" 'entlage Zielpfad
    Public FtpRekursiv As Boolean = True 'Inkl. Unterpfade
    Public FtpTimeout As Long = 5000 'Timeout-Wert für Pings
    Public FtpCsv As String = "" 'Dateiname der CSV-Datei
    Public FtpLogfile As String = "ftploader.log"
    Public FtpDelete As Boolean = False
    Public Pattern As String = "" 'Muster für Dateinamen
    Public BytesGesamt As Long = 0 'Gesamtanzahl aller übertragenen Bytes
    Public DateiGesamt As Long = 0 'Gesamtanzahl der transferierten Dateien
    ''' <summary>
    ''' Zero disables dated folders; 1 keeps one dated folder and copies the log into it; more than
    ''' 1 also deletes older day folders.
    ''' </summary>
    Public FtpBackups As Long = 0 'Anzahl der vorhaltbaren ftp ftpTages-Backups
    Public HapakVersion As String = ""
    Public LocalPath As String = ""
    Public DownloadPath As String = ""
    Public RemotePath As String = ""
    Public HapakZip As String = ""
    Public WertID As String = ""


    ''' <summary>
    ''' Processes pending window messages so the UI can repaint while a long loop runs.
    ''' </summary>
    Sub DoEvent()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Entry sequence: parameters must be parsed before the FtpGet dialog is shown, because that
    ''' dialog works from the fields set here.
    ''' </summary>
    Sub Start()
        'Neue Sitzung, alte result-Datei löschen!
        If IO.File.Exists("FTPLoader.result") = True Then Kill("ftploader.result")
        'Kommandozeilenparameter verarbeiten
        If SplitteKommandozeile() = True Then
            AktionResult = False
            ' Called with the log file name, which may already be redirected into today's backup
            ' folder by the parser.
            FileOutput(FtpLogfile, "", False, True)
            Dim ActionDlg As New FtpGet
            ActionDlg.ShowDialog()
        Else
            ' FtpLoaderResult ends the process itself, so no dialog is opened on bad parameters.
            FtpLoaderResult(False)
            End
        End If
    End Sub

    Public Function SplitteKommandozeile() As Boolean
        Dim Para As String
        Dim ParaSplit() As String
        Dim ParaTeil() As String
        Dim Eintrag As String
        Dim Akt As String
        'Neue Sitzung, alte result-Datei löschen!
        If IO.File.Exists("ftploader.result") = True Then Kill("ftploader.result")

        FtpCsv = "dateiliste.txt"

        ' Command() yields only the arguments after the program name, so Para holds the raw
        ' parameter text.
        Para = Trim(HoleKommandozeile())

        Akt = ""
        ' Updater mode: when this ini file exists, the real command line is replaced by stored
        ' credentials plus fixed download parameters.
        If System.IO.File.Exists("HapakUpdater.ini") Then
            Dim Ergebnis As String
            Dim HapakDlg As Hapak
            Ergebnis = FileInput("HapakUpdater.ini")
            Ergebnis = Replace(Ergebnis, vbCrLf, "")
            If Trim(Ergebnis) = "" Then
                ' Empty ini means no stored credentials; the login dialog fills FtpHost, FtpUser
                ' and FtpPasswort, which are written back encrypted in the same ";key:value" form
                ' the parser expects.
                If FTPLogin.ShowDialog() = DialogResult.OK Then
                    FileOutput("HapakUpdater.ini", Verschlüsseln(WertID, Trim(";host:" & Trim(FtpHost) & " ;user:" & Trim(FtpUser) & " ;password:" & Trim(FtpPasswort))), False, True)
                Else
                    If Meldung.Msg("Es werden die Zugangsdaten benötigt.####Erneute Eingabe?", Meldung.Stil.Frage) <> Meldung.Ergebnis.Ja Then
                        End
                    End If
                End If
            End If
            Ergebnis = Entschlüsseln(WertID, FileInput("HapakUpdater.ini"))

            HapakDlg = New Hapak

            If HapakDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The parent of the Pictures folder is taken as the user profile, e.g. a Pictures
                ' folder under a profile P gives P\Downloads\Hapak.
                DownloadPath = IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)) & "\Downloads\Hapak"
                LocalPath = IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)) & "\Downloads\HapakTemp"
                RemotePath = HapakVersion

                If Not System.IO.Directory.Exists(DownloadPath) Then System.IO.Directory.CreateDirectory(DownloadPath)

                Dim Dialog As New SaveFileDialog
                With Dialog
                    .FileName = "hapak_" & HapakVersion & ".zip"
                    .Filter = "Zip-Datei (*.zip)|*.zip"
                    .InitialDirectory = DownloadPath
                    .Title = "Datei speichern unter"

                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Whatever extension the user typed is replaced by ".zip"; the folder
                        ' chosen in the dialog overrides DownloadPath.
                        HapakZip = System.IO.Path.GetFileNameWithoutExtension(.FileName) & ".zip"
                        DownloadPath = (System.IO.Path.GetDirectoryName(.FileName))
                    Else
                        End
                    End If
                End With
                ' The save dialog can change the current directory, so it is reset to the startup
                ' folder before relative file names are used again.
                GeheZuArbeitsverzeichnis()
                ' Downloads hapak.zip from the remote folder named after the selected version into
                ' the temporary folder; FtpLoaderResult later copies it to the chosen name.
                Para = Ergebnis & " ;action:download ;remotepath:" & RemotePath & " ;pattern:hapak.zip ;localpath:" & LocalPath


            Else
                End
            End If
        End If


        Para = Trim(Para)
        Try
            If Para <> "" Then
                'Leerzeichen, sowie Doppelpunkte und Semikolon korrigieren, damit es nicht zu unnötigen Spitzfindigkeiten beim Splitten kommt
                Do Until InStr(Para, Chr(34)) = 0
                    ' Quotes are removed entirely so quoted paths with spaces become plain values.
                    Para = Replace(Para, Chr(34), "")
                Loop
                Do Until InStr(Para, " :") = 0
                    Para = Replace(Para, " :", ":")
                Loop
                Do Until InStr(Para, ": ") = 0
                    Para = Replace(Para, ": ", ":")
                Loop
                ' Gives the list a harmless first entry that matches no case, so a leading ";" (as
                ' in the stored credentials) does not produce an entry with no key.
                Para = "null" & ":null;" & Para
                Do Until InStr(Para, " ;") = 0
                    Para = Replace(Para, " ;", ";")
                Loop
                ' After these passes "host : h ; port: 2121" becomes "null:null;host:h;port:2121".
                Do Until InStr(Para, "; ") = 0
                    Para = Replace(Para, "; ", ";")
                Loop

                'In einzelne Parameter aufteilen
                ParaSplit = Split(Para, ";")
                For Each Eintrag In ParaSplit
                    ' Splitting into at most two parts keeps colons inside values, so
                    ' "localpath:C:\Data" yields the key "localpath" and the value "C:\Data".
                    ParaTeil = Split(Eintrag, ":", 2)
                    'Einzelne Parameter in Variable überführen
                    Akt = LCase(ParaTeil(0))
                    ' Unknown keys are ignored; a known key without a colon has no value part, and
                    ' the resulting exception reaches the Catch below.
                    Select Case LCase(ParaTeil(0))
                        Case "host"
                            FtpHost = ParaTeil(1)
                        Case "user"
                            FtpUser = ParaTeil(1)
                        Case "password"
                            FtpPasswort = ParaTeil(1)
                        Case "port"
                            FtpPort = ParaTeil(1)
                        Case "connect"
                            Select Case LCase(ParaTeil(1))
                                Case "active"
                                    FtpConnect = FTPConnectMode.ACTIVE
                                Case "passive"
                                    FtpConnect = FTPConnectMode.PASV
                            End Select
                        Case "transfer"
                            Select Case LCase(ParaTeil(1))
                                Case "ascii"
                                    FtpTransfer = FTPTransferType.ASCII
                                Case "binary"
                                    FtpTransfer = FTPTransferType.BINARY
                            End Select
                        Case "action"
                            FtpAction = LCase(ParaTeil(1))
                        Case "localpath"
                            FtpLocalPath = Trim(ParaTeil(1))

                            FtpLocalRoot = FtpLocalPath
                            ' An empty localpath stops parsing of all remaining entries; the check
                            ' after the loop then rejects the call.
                            If FtpLocalPath = "" Then Exit For
                        Case "remotepath"
                            FtpRemotePath = Trim(ParaTeil(1))

                            If FtpRemotePath = "" Then Continue For
                            Do Until InStr(FtpRemotePath, "\") = 0
                                FtpRemotePath = Replace(FtpRemotePath, "\", "/")
                            Loop

                            ' Only one leading and one trailing slash are removed, so "\data\in\"
                            ' ends up as "data/in".
                            If FtpRemotePath.EndsWith("/") Then FtpRemotePath = FtpRemotePath.Substring(0, FtpRemotePath.Length - 1)
                            If FtpRemotePath.StartsWith("/") Then FtpRemotePath = FtpRemotePath.Substring(1)

                        Case "recursive"
                            FtpRekursiv = CBool(ParaTeil(1))
                        Case "timeout"
                            ' Given in seconds and stored in milliseconds, e.g. "timeout:5" gives
                            ' 5000; a non-numeric value throws and is reported.
                            FtpTimeout = CLng(ParaTeil(1)) * 1000
                        Case "logfile"
                            FtpLogfile = ParaTeil(1)
                        Case "pattern"
                            Pattern = LCase(ParaTeil(1))
                        Case "backups"
                            FtpBackups = ParaTeil(1)
                        Case "delete"
                            ' Can only switch deleting on; "delete:false" leaves the default
                            ' False.
                            If CBool(ParaTeil(1)) = True Then FtpDelete = True
                    End Select
                Next
            End If

            If FtpLocalPath = "" Then
                Meldung.Msg("Kommandozeilenparameter 'localpath' muss angegeben werden." & vbCrLf & vbCrLf & "Nähere Hinweise finden sie in der Datei readme.txt", Meldung.Stil.Fehler)
                Return False
            End If

            If FtpRemotePath = "" And FtpAction = "download" Then
                Meldung.Msg("Kommandozeilenparameter 'remotepath' muss angegeben werden." & vbCrLf & vbCrLf & "Nähere Hinweise finden sie in der Datei readme.txt", Meldung.Stil.Fehler)
                Return False
            End If

            ' The local path is normalized to backslashes with exactly one trailing backslash, and
            ' a leading backslash is dropped on Windows.
            Do Until InStr(FtpLocalPath, "/") = 0
                FtpLocalPath = Replace(FtpLocalPath, "/", "\")
            Loop

            If Not FtpLocalPath.EndsWith("\") Then FtpLocalPath &= "\"
            If FtpLocalPath.StartsWith("\") And IO.Path.DirectorySeparatorChar = "\" Then FtpLocalPath = FtpLocalPath.Substring(1)

            If FtpBackups > 0 Then
                ' Appends a yyyy\MM\dd\ folder for today and moves the log file into it.
                FtpLocalPath = FtpLocalPath & Format(Now, "yyyy") & "\" & Format(Now, "MM") & "\" & Format(Now, "dd") & "\"
                FtpLogfile = FtpLocalPath & "ftploader.log"
            End If

            If Not IO.Directory.Exists(FtpLocalPath) Then IO.Directory.CreateDirectory(FtpLocalPath)

            'Ältere Sicherungen löschen falls vorhanden
            If FtpBackups > 1 Then LöscheAlteSicherung(CInt(FtpBackups))

            ' Missing credentials are requested repeatedly with a fresh dialog until the user
            ' confirms or declines a retry.
            If FtpHost = "" Or FtpUser = "" Or FtpPasswort = "" Then
                Dim ZugangDlg As FTPLogin
                Do
                    ZugangDlg = New FTPLogin
                    If ZugangDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Do
                    If Meldung.Msg("Die Zugangsdaten sind nicht vollständig." & vbCrLf & vbCrLf & "Noch einmal versuchen?", Meldung.Stil.Frage) <> Meldung.Ergebnis.Ja Then Return False
                    ZugangDlg = Nothing
                Loop
            End If

            If FtpAction = "" Then
                Meldung.Msg("Kommandozeilenparameter 'action' muss angegeben werden." & vbCrLf & vbCrLf & "Nähere Hinweise finden sie in der Datei readme.txt", Meldung.Stil.Fehler)
                Return False
            End If

            Return True
        Catch Ex As Exception
            ' Any conversion or file-system error during parsing ends up here and makes Start
            ' abort.
            Meldung.Msg("Fehlerhafter Kommandozeilenparameter " & Akt & vbCrLf & vbCrLf & Ex.Message & vbCrLf & vbCrLf & "Nähere Hinweise finden sie in der Datei readme.txt", Meldung.Stil.Fehler)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Final step of every run: in updater mode it moves the downloaded zip to its target and opens
    ''' it, then writes True or False to ftploader.result and terminates the process.
    ''' </summary>
    Public Sub FtpLoaderResult(ByVal result As Boolean)

        ' Every failing statement below is skipped silently; Err is checked explicitly only around
        ' the copy.
        On Error Resume Next

        If System.IO.File.Exists("HapakUpdater.ini") Then
            If result Then
                ' If the expected zip is missing, result stays True but nothing is copied.
                If System.IO.File.Exists(LocalPath & "\" & HapakVersion & "\hapak.zip") Then
                    If System.IO.File.Exists(DownloadPath & "\" & HapakZip) Then System.IO.File.Delete(DownloadPath & "\" & HapakZip)
                    Err.Clear()
                    System.IO.File.Copy(LocalPath & "\" & HapakVersion & "\hapak.zip", DownloadPath & "\" & HapakZip)
                    ' The temporary folder is removed only when the copy succeeded, so a failed
                    ' copy leaves the downloaded file in place.
                    If Err.Number = 0 Then
                        System.IO.Directory.Delete(LocalPath, True)
                    Else
                        result = False
                    End If
                End If
            Else
                result = False
            End If
            If result Then

                ' Opening the folder through the shell shows the saved zip; the cleanup below
                ' removes the working files from the startup folder.
                Autostart(DownloadPath)

                System.IO.File.Delete(Application.StartupPath & "\dateiliste.txt")
                Kill(Application.StartupPath & "\*.log")
                Kill(Application.StartupPath & "\*.result")
            Else
                Meldung.Msg("Das Download war nicht erfolgreich. Überpüfen Sie die Einträge in der Log-Datei.")
                Autostart(FtpLogfile)
            End If
        End If

        If FtpBackups = 1 Then
            ' With exactly one backup, the log is copied into today's dated folder under its own
            ' file name.
            FileCopy(FtpLogfile, FtpLocalPath & FtpLogfile)
        End If
        ' Written under a different name first and then renamed, so ftploader.result appears only
        ' once its content is complete.
        FileOutput("ftploader.results", result.ToString, False, True)
        Rename("ftploader.results", "ftploader.result")
        End
    End Sub

    ''' <summary>
    ''' Deletes dated day folders below the backup root that are older than the given number of
    ''' days, then removes parent folders that became empty.
    ''' </summary>
    Public Sub LöscheAlteSicherung(ByVal tage As Integer)

        Dim altpfad As String = ""
        Dim altpfadteil() As String = Nothing
        Dim akttag As Date
        Dim OrdnerDatum As String
        Dim altOrdner As String
        Dim monat As Integer
        Dim maxPfad As String
        Dim lastMaxpfad As String = "20000000"
        Dim pfadEintrag As String = ""

        If IO.Path.IsPathRooted(FtpLocalRoot) Then
            altpfad = Backslash(FtpLocalRoot)
        Else
            ' A relative root is resolved against the current directory.
            altpfad = Backslash(Backslash(CurDir()) & FtpLocalRoot)
        End If

        maxPfad = altpfad

        ' The full recursive list is taken before any deletion; entries already removed with a
        ' parent fail later and are skipped by the Catch.
        altpfadteil = IO.Directory.GetDirectories(altpfad, "*.*", System.IO.SearchOption.AllDirectories)

        'Das wievielte Ding im Monat ist heute?
        'Soundso viel Tage ab diesem Zeitpunkt zurück, Tag ist Null
        monat = Month(Now) + 1
        akttag = DateSerial(Year(Now), monat, 0)
        monat = DateAndTime.Day(Now)

        ' Cutoff is now minus tage days, written as an eight-digit yyyyMMdd number.
        akttag = DateAdd(DateInterval.Day, -tage, Now)
        altpfad = altpfad & Format(akttag, "yyyy") & "\" & Format(akttag, "MM") & "\" & Format(akttag, "dd")
        pfadEintrag = Format(akttag, "yyyy") & Format(akttag, "MM") & Format(akttag, "dd")

        For Each altOrdner In altpfadteil
            ' Removing the root prefix (case-insensitively) and all separators turns
            ' root\YYYY\MM\DD into the number YYYYMMDD; root\YYYY and root\YYYY\MM give only four
            ' or six digits.
            OrdnerDatum = Replace(LCase(altOrdner), LCase(maxPfad), "")
            OrdnerDatum = Replace(Replace(OrdnerDatum, "\", ""), "/", "")

            Try
                ' Those shorter values are below 20000000, so only complete day folders older than
                ' the cutoff qualify; non-numeric names make CLng throw and are skipped.
                If CLng(OrdnerDatum) < CLng(pfadEintrag) And CLng(OrdnerDatum) > CLng(lastMaxpfad) Then
                    Try
                        IO.Directory.Delete(altOrdner, True)

                        ' Walks up the parents with a non-recursive delete, which fails on any
                        ' folder that still has content, so only emptied month and year folders
                        ' disappear.
                        While InStr(altOrdner, "\") <> 0
                            altOrdner = System.IO.Path.GetDirectoryName(altOrdner)
                            Try
                                IO.Directory.Delete(altOrdner)
                            Catch ex As Exception
                            End Try
                        End While

                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception
            End Try
        Next

    End Sub

    Public Function Backslash(ByVal Ordner As String, Optional ByVal IstUrl As Boolean = False, Optional ByVal IstDatei As Boolean = False, Optional ByVal DateiInUrlUmwandeln As Boolean = False)
        ' Korrigiert den Ordner-Platzhalter im angegebenen Parameter, ersetzt entweder
        ' "/" oder "\" durch das jeweils andere Zeichen, fügt endstehende Platzhalter ein
        ' und normalisiert Doppel-Platzhalter

        ' Fehler abfangen
        On Error Resume Next
        If IstUrl = True Then
            Ordner = Replace(Ordner, "\", "/")

            ' Endstehende Slash-Zeichen hinzufügen
            If IstDatei = False Then
                If Not Ordner.EndsWith("/") Then
                    Ordner = Ordner & "/"
                End If
            End If
            ' This collapses every doubled slash, including the one after the scheme, which the
            ' next line puts back.
            Ordner = Replace(Ordner, "//", "/")
            Ordner = Replace(Ordner, ":/", "://")
            If Ordner.StartsWith("/") Then Ordner = Ordner.Substring(1)
        Else
            Ordner = Replace(Ordner, "/", "\")
            ' Endstehende Backslash-Zeichen hinzufügen
            If IstDatei = False Then
                If Not Ordner.EndsWith("\") Then
                    Ordner = Ordner & "\"
                End If
            End If
            ' Doppelte Backslash-Zeichen korrigieren
            Ordner = Replace(Ordner, "\\", "\")
            ' The leading backslash is dropped only where "\" is the platform separator, matching
            ' the local-path handling in the parser.
            If Ordner.StartsWith("\") And IO.Path.DirectorySeparatorChar = "\" Then Ordner = Ordner.Substring(1)
            If DateiInUrlUmwandeln = True Then Ordner = "file:///" & Replace(Ordner, "\", "/")
        End If

        Return Ordner
    End Function

    Public Function HoleKommandozeile() As String
        Return Command()
    End Function

    ''' <summary>
    ''' Sets the current drive and directory to the startup folder or to the given folder; any
    ''' failure leaves the current directory unchanged.
    ''' </summary>
    Public Sub GeheZuArbeitsverzeichnis(Optional ByVal Ordner As String = "")

        Try


            If Ordner = "" Then
                ChDrive(Application.StartupPath)
                ChDir("\")
                ChDir(Application.StartupPath)
            Else
                ChDrive(Ordner)
                ChDir("\")
                ChDir(Ordner)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Autostart(ByVal Path As String)
        Try
            ' Starting a folder or file path lets the shell open it with its associated program;
            ' failures are ignored.
            System.Diagnostics.Process.Start(Path)
        Catch ex As Exception

        End Try

    End Sub

End Module
