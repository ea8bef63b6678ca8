' Shared helpers for the FileLogger main program. The public cmd* fields hold the command-line
' options that HoleKommandozeile parses and SetzeAutostartZurück resets; the log header, the
' generation lists and the post-sync actions read them later. Database work goes through the Sql,
' DBE, DSO and DBC helpers: consecutive Sql calls form one statement, which DBE executes or DSO
' opens into the reader Ds. After a run, ÜbergabePool folds the working tables Quelldateien and
' Zieldateien back into the permanent Dateien table. Other routines clear the main window's file
' list, build and prune log and generation files, delete empty target folders, apply the ignore
' list, keep the recent-projects list, zip files and check for online or local updates.
Imports System.Threading
Imports System.IO
Imports System.Collections.Stack
Imports System.Collections.Generic
Imports System.Text

Imports System.Text.RegularExpressions

Imports Dallemex
Imports Database.Datenbank
Imports FileLoggerRuntime

Imports FileLogger.Deklarationen

Imports System.Security.Principal


''' <summary>
''' Members are global, so every routine here reads and writes the cmd* fields and unqualified
''' globals such as Abbruch and GlobalerMailtext directly. The order of calls between
''' HoleKommandozeile, SchreibeLogfileHeader and the sync steps therefore matters.
''' </summary>
Module Standard

    'übergabe von der kommandozeile
    Public cmdDatabase As String
    ''' <summary>
    ''' Prefix for the generation list in the target drive root. HoleKommandozeile derives it from
    ''' cmdGenerationSuffix, trimmed and followed by one space, or "FileLogger " when the suffix is
    ''' empty, so "Sicherung" gives the file "Sicherung Generationen.log".
    ''' </summary>
    Public cmdGenerationlogName As String

    ''' <summary>
    ''' Set from /urlvorher: and /urlvorherwait:. SetzeAutostartZurück does not reset these two, so
    ''' they keep values from an earlier parse.
    ''' </summary>
    Public cmdURLVorher As String = ""
    Public cmdURLVorherWait As Integer = 0

    ''' <summary>
    ''' Profile id from /profil:. The value 0 means no profile was given: HoleKommandozeile reports
    ''' that as an error, and SchreibeLogfileHeader then writes no profile line.
    ''' </summary>
    Public cmdProfil As Long
    Public cmdProfilAlternativ As Long
    Public cmdProfilStart As Boolean
    ''' <summary>
    ''' Seconds from /shutdown:. Only values above 0 appear in the log header.
    ''' </summary>
    Public cmdShutdown As Integer

    ''' <summary>
    ''' Semicolon-separated lists of programs, scripts or .filelogger files to run after the sync,
    ''' each with its own wait from /urlwait: or /url2wait:. SchreibeLogfileHeader lists both parts
    ''' with a label for each entry.
    ''' </summary>
    Public cmdURL As String = ""
    Public cmdURLWait As Integer = 0
    Public cmdURL2 As String = ""
    Public cmdURL2Wait As Integer = 0

    Public cmdAutoStart As Boolean
    ''' <summary>
    ''' Set by /ignorefalse. It turns the ignore list used by ignoriere into a list of what to keep.
    ''' </summary>
    Public cmdIgnoreFalse As Boolean

    Public cmdKillDir As Boolean
    Public cmdDirectCopy As Boolean
    Public cmdDirectCopyStart As Boolean

    ''' <summary>
    ''' Drive list from /drives:, split on underscores, so "E_F" gives {"E", "F"}.
    ''' </summary>
    Public cmdDrives() As String = Nothing
    Public cmdDrivesZähler As Long
    ''' <summary>
    ''' The header prints only its first character as a drive letter. It also becomes part of the
    ''' generation list file names through Laufwerksbuchstabe and Laufwerkswurzel.
    ''' </summary>
    Public cmdDriveNeu As String = ""
    Public cmdDriveAlt As String = ""
    Public cmdDriveAround As Boolean
    ''' <summary>
    ''' Number of generations to keep. Above 1, the header shows the current generation and
    ''' SchreibeLogfileHeader rewrites the generation lists, capping each at this many lines.
    ''' </summary>
    Public cmdGenerationen As Integer = 1
    Public cmdGenerationenFullHD As Boolean
    ''' <summary>
    ''' Set by /generationenfullhdreserve:. Because options are matched by prefix, that option also
    ''' sets cmdGenerationenFullHD.
    ''' </summary>
    Public cmdGenerationenFullHDReserve As Integer = 30
    Public cmdSuffixIsRoot As Boolean
    ''' <summary>
    ''' Word placed before the generation number, as in "Sicherung 3". It is also the basis for
    ''' cmdGenerationlogName.
    ''' </summary>
    Public cmdGenerationSuffix As String = "Sicherung"
    Public cmdGenerationUmbenennen As Boolean
    ''' <summary>
    ''' Number written into the header and generation lists. In renaming mode it goes up once per
    ''' copied line and is set back to 1 afterwards.
    ''' </summary>
    Public cmdAktuelleGeneration As Integer

    ''' <summary>
    ''' Timer settings come from /timer:, the day switches /timermo: to /timerso: and /timerwait:.
    ''' The day values are converted from text to Boolean, so "False" turns a day off; every day is
    ''' on by default.
    ''' </summary>
    Public cmdTimer As String = ""
    Public cmdTimerMo As Boolean = True
    Public cmdTimerDi As Boolean = True
    Public cmdTimerMi As Boolean = True
    Public cmdTimerDo As Boolean = True
    Public cmdTimerFr As Boolean = True
    Public cmdTimerSa As Boolean = True
    Public cmdTimerSo As Boolean = True
    Public cmdTimerWait As Long = 6

    ''' <summary>
    ''' Mail settings. cmdEmailTo2Error decides whether the header labels the second address as a
    ''' mail duplicate or an error-log duplicate.
    ''' </summary>
    Public cmdEmailTo1 As String = ""
    Public cmdEmailTo2 As String = ""
    Public cmdEmailTo2Error As Boolean
    Public cmdSmtpServer As String = ""
    Public cmdUser As String = ""
    Public cmdPasswort As String = ""
    Public cmdAnhangLogfile As Boolean
    Public cmdFehlerLogSeparat As Boolean
    Public cmdFehler As Boolean

    Public cmdFreespace As Integer

    ''' <summary>
    ''' Stays 2048 unless /logfilesize: is given. SetzeAutostartZurück does not reset it.
    ''' </summary>
    Public cmdLogfileSize As Integer = 2048



    'Pausiert die Applikation und lässt alle Events abarbeiten
    '(wird i.d.R. innerhalb von Schleifen aufgerufen)
    Public Sub Doevent(Optional ByVal Zähler As Long = 0)
        ' With Zähler 0, events are pumped on every call. With Zähler N, the shared counter lets N
        ' calls pass before the next call pumps events and resets it. For example, Zähler 3 pumps
        ' on every fourth call, so tight loops stay responsive without calling DoEvents every
        ' time.
        If Zähler > 0 And Deklarationen.DoeventZähler < Zähler Then
            Deklarationen.DoeventZähler += 1
        Else
            Deklarationen.DoeventZähler = 0
            Application.DoEvents()
        End If
    End Sub

    'zeigt Programmversion in Statuszeile des Hauptfensters
    Public Sub Programmversion()
        ' Reads the version through Dallemex.Version.Dateiversion from the running executable's
        ' own file.
        FileLogger.ToolStripStatusLabel1.Text = " FileLogger Version " & Dallemex.Version.Dateiversion(Application.ExecutablePath, Dallemex.Version.Versionstyp.Kompatibel)
    End Sub


    'Alle Einträge löschen
    Public Function AlleEinträgeLöschen(ByVal profil_id As Long, ByVal NurDateien As Boolean)

        'alle Dateien entsperren
        DBO()
        ' The value -1 in aktualisiert serves as a temporary mark below, so marks left over from
        ' earlier work are cleared first. Without this step, those leftover rows would be deleted
        ' along with this profile's files.
        Sql("update dateien set aktualisiert = 0 where aktualisiert = -1")
        DBE()

        'Pfad ab dem Elternverzeichnis aller Profile die gelöscht werden sollen
        Sql("SELECT Profile.profil_path, Profile.profil_id")
        Sql("FROM Profile")
        ' Only the first row is read; the profile's path becomes the parent path whose profiles
        ' are cleared.
        Sql("WHERE (((Profile.profil_id)=" & profil_id & "));")

        DSO()
        Ds.Read()
        Dim Elternpfad As String = Ds("profil_path")
        ' Doubling single quotes keeps the path a valid SQL string literal when it contains an
        ' apostrophe, as in C:\it's.
        Elternpfad = Replace(Elternpfad, "'", "''")

        'alle Profile mit elternpfad sperren
        Sql("UPDATE Profile INNER JOIN Dateien ON Profile.profil_id = Dateien.profil_id SET Dateien.aktualisiert = -1")
        ' Marks every file row of the profile whose path equals the parent path, and of every
        ' profile matched by the pattern parent path followed by '.%'.
        Sql("WHERE (((Profile.profil_path)='" & Elternpfad & "' Or (Profile.profil_path) Like '" & Elternpfad & ".%'));")
        DBE()

        'Dateien löschen
        Sql("DELETE *")
        Sql("FROM Dateien")
        ' Removes exactly the rows marked above.
        Sql("WHERE aktualisiert = -1")
        DBE()

        ' With NurDateien set, the profile records stay and only their file records are gone.
        If Not NurDateien Then

            'Alle passende Einträge löschen
            Sql("DELETE *")
            Sql("FROM Profile")
            Sql("WHERE (((Profile.profil_path)='" & Elternpfad & "' Or (Profile.profil_path) Like '" & Elternpfad & ".%'));")
            DBE()

        End If

        'Quelldateien löschen
        Sql("DELETE *")
        ' Both working tables are emptied completely, whichever profile their rows belong to.
        Sql("FROM quelldateien")
        DBE()

        'Zieldateien löschen
        Sql("DELETE *")
        Sql("FROM zieldateien")
        DBE()

        ' The connection is closed before the window is touched. The list view and its counters
        ' are then reset so they no longer show removed entries.
        DBC()

        AlleDateilisteLeeren()

        Return True

    End Function

    'testet ob bei einem Profil die Profilgruppe-Markierung gesetzt ist
    Public Function IstGruppe(ByVal profil_id As Long)

        ' Reads the gruppe column of the first row for the id through the second reader Ds1; the
        ' value is converted to Boolean.
        DBO()
        Sql("select gruppe from profile where profil_id = " & profil_id)
        DSO1()
        Ds1.Read()

        Dim ergebnis As Boolean = Ds1("gruppe")

        Return ergebnis

    End Function

    'Alle Daten der Datenbank löschen
    Public Function PoolLöschen() As Boolean

        ' Empties both working tables in two separate statements, then closes the connection;
        ' Dateien and Profile are not touched.
        DBO()
        Sql("delete * from Quelldateien")
        DBE()
        Sql("delete * from Zieldateien")
        DBE()
        DBC()

    End Function

    'Dateiliste leeren
    Public Function AlleDateilisteLeeren() As Boolean

        ' BeginUpdate and EndUpdate bracket the changes so the list view redraws once instead of
        ' after every change.
        With FileLogger
            .ListView.BeginUpdate()
            .ListView.Items.Clear()
            ' Restores the plain captions of tabs 0 to 4 and their image indexes 5 to 9. Tabs 1
            ' and 2 take images 6 and 7, and tabs 3 and 4 take 8 and 9.
            .TabView.TabPages.Item(0).Text = "Alle"
            .TabView.TabPages.Item(1).Text = "Geänderte"
            .TabView.TabPages.Item(2).Text = "Neue"
            .TabView.TabPages.Item(3).Text = "Gelöschte"
            .TabView.TabPages.Item(4).Text = "Beidseitig"
            .TabView.TabPages.Item(0).ImageIndex = 5
            .TabView.TabPages.Item(2).ImageIndex = 7
            .TabView.TabPages.Item(1).ImageIndex = 6
            .TabView.TabPages.Item(4).ImageIndex = 9
            .TabView.TabPages.Item(3).ImageIndex = 8
            ' With the list now empty, starting a sync is disabled in the toolbar and the menu,
            ' and both read counters go back to 0.
            .ToolbarSynchronstart.Enabled = False
            .MenüSynchronstart.Enabled = False
            AnzahlEingeleseneDateien = 0
            AnzahlEingeleseneGelöschte = 0

            .ListView.EndUpdate()

        End With

    End Function

    'Ermittle das Imageindex des Profils in Abhängigkeit des Profilstatus
    Public Function GetProfilIcon(ByVal IstGruppe As Boolean, ByVal MySynchrontyp As Integer, ByVal OrdnerAbsolut As Boolean, ByVal MySchreibweise As Byte, ByVal IstGesperrt As Boolean) As Integer

        ' The image index is built by adding values. Each sync type 1 to 5 has a base of 6, 20,
        ' 34, 48 or 62, and any other type has 0. A single profile adds 2, writing style 1 or 2
        ' adds 2 or 4, and an absolute folder adds 6. For example, type 3, not a group, style 2,
        ' absolute gives 34+2+4+6 = 46.
        Dim Img_Index As Integer = 0

        ' A locked profile gets image 2 whatever the other arguments are.
        If IstGesperrt Then
            'Profil ist gesperrt
            Return 2
        End If

        Select Case MySynchrontyp
            Case 1
                '<->
                Img_Index = 6
            Case 2
                '<-
                Img_Index = 20
            Case 3
                '->
                Img_Index = 34
            Case 4
                '<--
                Img_Index = 48
            Case 5
                '-->
                Img_Index = 62
        End Select

        ' Groups keep the bare base index; the style and absolute-folder offsets apply to single
        ' profiles only.
        If Not IstGruppe Then
            Img_Index += 2

            Select Case MySchreibweise
                Case 1
                    Img_Index += 2
                Case 2
                    Img_Index += 4
            End Select

            If OrdnerAbsolut Then Img_Index += 6
        End If

        Return Img_Index


    End Function

    'erzeuge die Informationen des Kopfbereiches des Logiles
    Public Sub SchreibeLogfileHeader()

        ' Now is turned into text once, so the header, the generation list line and the drive-root
        ' line all carry the same time, formatted by the current culture.
        Dim NowText As String = Now      'Bezeichner der letzten Generation
        Dim NowLogfileGenerations As String = NowText      'Bezeichner der letzten Generation

        ' The header is rebuilt from scratch in GlobalerMailtext and written to the log once the
        ' block is complete.
        GlobalerMailtext = ""

        GlobalerMailtext = GlobalerMailtext & "Synchronisation FileLogger" & vbNewLine & vbNewLine
        GlobalerMailtext = GlobalerMailtext & "########################################################################################" & vbNewLine & vbNewLine
        GlobalerMailtext = GlobalerMailtext & "   Datum:                        " & NowText & vbNewLine
        GlobalerMailtext &= "   Programmversion:              " & Dallemex.Version.Dateiversion(Application.ExecutablePath, Dallemex.Version.Versionstyp.Kompatibel) & vbNewLine
        GlobalerMailtext &= "   Datenbank:                    " & Database.Datenbank.DataSource & vbNewLine

        If cmdProfil > 0 Then

            ' Looks up the profile name by id through the reader Ds. The name is also appended to
            ' AutoStartMailbetreff after ": ".
            Sql("SELECT profil")
            Sql("FROM(Profile)")
            Sql("WHERE (((Profile.profil_id)=" & cmdProfil & "));")
            DSO()
            Ds.Read()
            GlobalerMailtext &= "   Profil:                       " & Ds("profil") & " (ID: " & cmdProfil & ")" & vbNewLine
            AutoStartMailbetreff &= ": " & Ds("profil")
        End If

        If cmdAutoStart Then
            GlobalerMailtext = GlobalerMailtext & "   Autostart:                    ja" & vbNewLine
        End If

        If cmdKillDir Then
            GlobalerMailtext = GlobalerMailtext & "   leere Verzeichnisse löschen:  ja" & vbNewLine
        End If

        If cmdDirectCopy Then
            GlobalerMailtext = GlobalerMailtext & "   DirectCopy:                   ja" & vbNewLine
        End If

        If cmdDriveNeu <> "" Then
            ' Only the first character of cmdDriveNeu is printed, followed by ":\", so "E" and
            ' "E:\backup" both show as E:\.
            GlobalerMailtext = GlobalerMailtext & "   synchronisiert auf Laufwerk:  " & cmdDriveNeu.Substring(0, 1) & ":\" & vbNewLine
        End If

        If cmdGenerationen > 1 Then

            GlobalerMailtext = GlobalerMailtext & "   aktuelle Generation:          " & cmdGenerationSuffix & " " & cmdAktuelleGeneration & vbNewLine

            'Generationslisten
            If cmdDriveNeu <> "" Then
                ' The generation list line takes the form time;drive:;suffix number, e.g.
                ' "<time>;E:;Sicherung 2". When the list file is written, ";True" or ";False" is
                ' appended for cmdSuffixIsRoot.
                NowLogfileGenerations = NowLogfileGenerations & ";" & cmdDriveNeu.Substring(0, 1) & ":"
            End If
            NowLogfileGenerations = NowLogfileGenerations & ";" & cmdGenerationSuffix & " " & cmdAktuelleGeneration

        End If

        Dim MyURLArray() As String

        'Programme oder Shellscript, welche nach der Synchronisation ausgeführt werden
        If cmdURL <> "" Then
            GlobalerMailtext = GlobalerMailtext & "   Ausführen nach der Synchronisation"
            ' The "(1. Teil)" and "(2. Teil)" markers appear only when both URL lists are set.
            If cmdURL2 <> "" Then
                GlobalerMailtext = GlobalerMailtext & " (1. Teil)"
            End If
            GlobalerMailtext = GlobalerMailtext & vbNewLine

            Dim Erweiterung As String

            Dim URL As String
            ' Each semicolon-separated entry is labelled by its lowercased extension: .exe as a
            ' program, .filelogger as a profile, and anything else as a script.
            MyURLArray = Split(cmdURL, ";")
            For Each URL In MyURLArray

                Erweiterung = IO.Path.GetExtension(LCase(URL))

                If Erweiterung = ".exe" Then
                    GlobalerMailtext = GlobalerMailtext & "       Programm:                 "
                ElseIf Erweiterung = ".filelogger" Then
                    GlobalerMailtext = GlobalerMailtext & "       FileLogger-Profil:        "
                Else
                    GlobalerMailtext = GlobalerMailtext & "       Script:                   "
                End If
                GlobalerMailtext = GlobalerMailtext & URL & vbNewLine

            Next


            If cmdURLWait > 0 Then
                GlobalerMailtext = GlobalerMailtext & "       zeitverzögert nach:       " & cmdURLWait & " Sek." & vbNewLine
            End If

        End If
        If cmdURL2 <> "" Then

            GlobalerMailtext = GlobalerMailtext & "   Ausführen nach der Synchronisation"
            If cmdURL <> "" Then
                GlobalerMailtext = GlobalerMailtext & " (2. Teil)"
            End If
            GlobalerMailtext = GlobalerMailtext & vbNewLine

            Dim Erweiterung As String

            Dim URL2 As String
            ' The second list gets the same labelling and its own wait line.
            MyURLArray = Split(cmdURL2, ";")
            For Each URL2 In MyURLArray

                Erweiterung = IO.Path.GetExtension(LCase(URL2))

                If Erweiterung = ".exe" Then
                    GlobalerMailtext = GlobalerMailtext & "       Programm:                 "
                ElseIf Erweiterung = ".filelogger" Then
                    GlobalerMailtext = GlobalerMailtext & "       FileLogger-Profil:        "
                Else
                    GlobalerMailtext = GlobalerMailtext & "       Script:                   "
                End If
                GlobalerMailtext = GlobalerMailtext & URL2 & vbNewLine

            Next

            If cmdURL2Wait > 0 Then
                GlobalerMailtext = GlobalerMailtext & "       zeitverzögert nach:       " & cmdURL2Wait & " Sek." & vbNewLine
            End If

        End If


        If cmdShutdown > 0 Then
            GlobalerMailtext = GlobalerMailtext & "   Shutdown nach:                " & cmdShutdown & " Sekunden" & vbNewLine
        End If


        If cmdEmailTo1 <> "" Then
            GlobalerMailtext = GlobalerMailtext & "   E-Mail senden an:             " & cmdEmailTo1 & vbNewLine
        End If

        ' The second address appears under exactly one of two labels, depending on
        ' cmdEmailTo2Error.
        If cmdEmailTo2 <> "" And cmdEmailTo2Error = False Then
            GlobalerMailtext = GlobalerMailtext & "   E-Mail-Duplikat senden an:    " & cmdEmailTo2 & vbNewLine
        End If

        If cmdEmailTo2 <> "" And cmdEmailTo2Error = True Then
            GlobalerMailtext = GlobalerMailtext & "   Errorlog-Duplikat senden an:  " & cmdEmailTo2 & vbNewLine
        End If

        If cmdSmtpServer <> "" Then
            GlobalerMailtext = GlobalerMailtext & "   SMTP-Server:                  " & cmdSmtpServer & vbNewLine
        End If

        If cmdAnhangLogfile Then
            GlobalerMailtext = GlobalerMailtext & "   Logfile anhängen:             ja" & vbNewLine
        End If

        If cmdFehlerLogSeparat Then
            GlobalerMailtext = GlobalerMailtext & "   Errorlogfile senden:          ja" & vbNewLine
        End If


        GlobalerMailtext = GlobalerMailtext & vbNewLine
        GlobalerMailtext = GlobalerMailtext & "########################################################################################" & vbNewLine
        GlobalerMailtext = GlobalerMailtext & vbNewLine


        ' Writes the header block to the current log before any generation file is touched.
        Logfile.Schreibe(MeinLogfile, GlobalerMailtext)


        ' With more than one generation, a list file per profile and drive in AppData\Logfiles is
        ' rewritten. The new line comes first, then old lines are copied until the file holds
        ' cmdGenerationen lines. For example, with 3 generations the new line and two old lines
        ' remain and the rest are dropped.
        If cmdGenerationen > 1 Then

            Dim TextGen As String

            'erzeuge die Generationseinträge
            Dim GenerationenZähler As Integer = 1

            ' Creates the Logfiles folder if it is missing, so FileOpen can create the temporary
            ' file.
            If Not Directory.Exists(AppData & "Logfiles") Then
                Directory.CreateDirectory(AppData & "Logfiles")
            End If
            ' The new list is written to Generationen.tmp with file number 1 while the old list is
            ' read with number 2; the FileClose call without arguments later closes both.
            FileOpen(1, AppData & "Logfiles\" & "Generationen.tmp", OpenMode.Output)
            PrintLine(1, NowLogfileGenerations & ";" & cmdSuffixIsRoot)

            If File.Exists(AppData & "Logfiles\" & "Generationen_" & cmdProfil & "_" & Laufwerksbuchstabe(cmdDriveNeu) & ".log") Then    'alte lesen und erhalten
                FileOpen(2, AppData & "Logfiles\" & "Generationen_" & cmdProfil & "_" & Laufwerksbuchstabe(cmdDriveNeu) & ".log", OpenMode.Input)   'Datei öffnen

                Do While Not EOF(2)

                    TextGen = LineInput(2)
                    If cmdGenerationUmbenennen Then
                        ' In renaming mode, each copied line has "suffix N" replaced by "suffix
                        ' N+1" and N goes up. For example, with N at 1, an old "Sicherung 1"
                        ' becomes "Sicherung 2" and the next line's "Sicherung 2" becomes
                        ' "Sicherung 3".
                        TextGen = Replace(TextGen, cmdGenerationSuffix & " " & cmdAktuelleGeneration, cmdGenerationSuffix & " " & cmdAktuelleGeneration + 1)
                        cmdAktuelleGeneration += 1
                    End If

                    PrintLine(1, TextGen)

                    GenerationenZähler += 1
                    ' The counter includes the new line, so the loop stops as soon as
                    ' cmdGenerationen lines have been written.
                    If GenerationenZähler >= cmdGenerationen Then Exit Do

                Loop

            End If

            FileClose()

            If cmdGenerationUmbenennen Then
                ' The shift above advanced cmdAktuelleGeneration; in renaming mode the current
                ' generation goes back to 1 afterwards.
                cmdAktuelleGeneration = 1
            End If


            ' The old list is deleted before the temporary file takes its name, because Rename
            ' fails when the target name already exists.
            If File.Exists(AppData & "Logfiles\" & "Generationen_" & cmdProfil & "_" & Laufwerksbuchstabe(cmdDriveNeu) & ".log") Then 'Generationen.log löschen
                Kill(AppData & "Logfiles\" & "Generationen_" & cmdProfil & "_" & Laufwerksbuchstabe(cmdDriveNeu) & ".log")
            End If

            Rename(AppData & "Logfiles\" & "Generationen.tmp", AppData & "Logfiles\" & "Generationen_" & cmdProfil & "_" & Laufwerksbuchstabe(cmdDriveNeu) & ".log")

            ' With cmdSuffixIsRoot, a second list is kept in the target drive root. It is named
            ' from cmdGenerationlogName, and each line holds the time, a tab and "suffix N".
            If cmdSuffixIsRoot Then
                'Logfile auf Zieldrive merken

                If Not cmdGenerationUmbenennen Then

                    ' Outside renaming mode, the drive-root list is rebuilt the same way: the new
                    ' line first, then old lines up to cmdGenerationen in total.
                    GenerationenZähler = 1
                    FileOpen(1, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.tmp", OpenMode.Output)
                    PrintLine(1, NowText & vbTab & cmdGenerationSuffix & " " & cmdAktuelleGeneration)

                    TextGen = ""
                    If File.Exists(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log") Then
                        FileOpen(2, Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log", OpenMode.Input)   'Datei öffnen

                        Do While Not EOF(2)

                            TextGen = LineInput(2)

                            If cmdGenerationUmbenennen Then
                                TextGen = Replace(TextGen, cmdGenerationSuffix & " " & cmdAktuelleGeneration, cmdGenerationSuffix & " " & cmdAktuelleGeneration + 1)
                                cmdAktuelleGeneration += 1
                            End If

                            PrintLine(1, TextGen)

                            GenerationenZähler += 1
                            If GenerationenZähler >= cmdGenerationen Then Exit Do

                        Loop

                    End If
                    FileClose()

                    If File.Exists(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log") Then 'Generationen.log löschen
                        Kill(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log")
                    End If

                    Rename(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.tmp", Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log")

                Else

                    ' In renaming mode, the drive-root list is only removed, not rebuilt.
                    If File.Exists(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log") Then 'Generationen.log löschen
                        Kill(Laufwerkswurzel(cmdDriveNeu) & "\" & cmdGenerationlogName & "Generationen.log")
                    End If

                End If

            End If

        End If

    End Sub

    'gibt eine Synchroninformation als Text zurück
    Public Function GetAktionText(ByVal StatusOriginal As Integer, ByVal StatusAktuell As Integer)

        ' When the original and current status agree, the text states what was found and what has
        ' to happen; when they differ, it states the action that will run. A status not listed
        ' gives an empty string.
        Dim Text As String = ""

        If StatusOriginal = StatusAktuell Then

            Select Case StatusOriginal
                Case Synchronstatus.NeuLinks
                    Text = "Quelle ist neu" & vbNewLine & "Ziel muss erstellt werden"
                Case Synchronstatus.NeuRechts
                    Text = "Ziel ist neu" & vbNewLine & "Quelle muss erstellt werden"
                Case Synchronstatus.GeändertLinks
                    Text = "Quelle wurde geändert" & vbNewLine & "Ziel muss ersetzt werden"
                Case Synchronstatus.GeändertRechts
                    Text = "Ziel wurde geändert" & vbNewLine & "Quelle muss ersetzt werden"
                Case Synchronstatus.GeändertBeideLinksNeuer
                    Text = "Quelle und Ziel wurden geändert" & vbNewLine & "Quelle ist aktueller"
                Case Synchronstatus.GeändertBeideRechtsNeuer
                    Text = "Quelle und Ziel wurden geändert" & vbNewLine & "Ziel ist aktueller"
                Case Synchronstatus.GelöschtLinks
                    Text = "Quelle wurde gelöscht" & vbNewLine & "Ziel kann ebenfalls gelöscht werden"
                Case Synchronstatus.GelöschtRechts
                    Text = "Ziel wurde gelöscht" & vbNewLine & "Quelle kann ebenfalls gelöscht werden"
                Case Synchronstatus.Aufgehoben
                    Text = "Keine Synchronisation"
            End Select

        Else

            Select Case Ds("synchronstatus_aktuell")
                Case Synchronstatus.NeuLinks
                    Text = "Ziel wird erstellt"
                Case Synchronstatus.NeuRechts
                    Text = "Quelle wird erstellt"
                Case Synchronstatus.GeändertLinks
                    Text = "Ziel wird ersetzt"
                Case Synchronstatus.GeändertRechts
                    Text = "Quelle wird ersetzt"
                Case Synchronstatus.GeändertBeideLinksNeuer
                    Text = "Quelle und Ziel wurden geändert" & vbNewLine & "Quelle ist aktueller"
                Case Synchronstatus.GeändertBeideRechtsNeuer
                    Text = "Quelle und Ziel wurden geändert" & vbNewLine & "Ziel ist aktueller"
                Case Synchronstatus.GelöschtLinks
                    Text = "Ziel wird gelöscht"
                Case Synchronstatus.GelöschtRechts
                    Text = "Quelle wird gelöscht"
                Case Synchronstatus.Aufgehoben
                    Text = "Keine Synchronisation"
            End Select

        End If

        Return Text

    End Function

    'Aufräumen
    ' - Logfiles löschen
    Public Function Aufräumen() As Boolean

        'Logfile löschen
        Dim MyFiles() As String
        MyFiles = Directory.GetFiles(AppData & "Logfiles")

        Dim MyFile As String
        For Each MyFile In MyFiles

            ' Removes every file in AppData\Logfiles that is older than the LöscheLogfiles days
            ' from the program ini (default 3), unless its path contains "Generation". With 3
            ' days, for example, a log last written 4 days ago is removed.
            If InStr(MyFile, "Generation") = 0 And DateDiff(DateInterval.Day, FileDateTime(MyFile), Now) > Ini.IniLese("Standard", "LöscheLogfiles", 3, ProgrammIni) Then

                Try
                    ' A file that cannot be deleted is skipped without a message.
                    Lösche.Dateien(MyFile, False, True)
                Catch ex As Exception
                    'Fehler ignorieren
                End Try

            End If

        Next

        'Aufräumen Setup-Dateien
        Try
            ' "setup" is a relative path, so this removes a setup folder below the current
            ' directory together with all its contents.
            If Directory.Exists("setup") Then
                Directory.Delete("setup", True)
            End If
        Catch ex As Exception
            'Fehler ignorieren
        End Try

        PrüfeDatenbankoptimierung(False)

    End Function

    'schreibt rekursiv alle Verzeichnisse in Arraylist ( Ordnerlisten)
    Public Function GetAllDirectory(ByVal path As String, ByRef arr As ArrayList) As Boolean

        ' Pumping events for each folder lets a cancel request be processed during long scans.
        Doevent()

        ' Once a cancel is seen, Abbruch is set, so every deeper and every later recursive call
        ' returns at once. Callers must clear Abbruch before a new scan, as KillDir does.
        If Status.StatusAbbruch Or Abbruch Then
            Abbruch = True
            Exit Function
        End If


        ' A folder that cannot be listed ends only its own branch; the rest of the scan continues.
        Try
            ' Direct children are added before descending, so arr ends up holding every reachable
            ' descendant path, with parents before their own children.
            arr.AddRange(Directory.GetDirectories(path))

            ' Für alle Unterverzeichnisse die Methode rekursiv aufrufen
            For Each item As String In Directory.GetDirectories(path)
                GetAllDirectory(item, arr)
            Next
        Catch ex As Exception
        End Try

    End Function

    'löscht leere Ordner
    Public Function KillDir()

        Dim AlleOrdner As ArrayList
        Dim Zielordner As String = ""

        ' Cleared first, because GetAllDirectory returns at once while Abbruch is still set from
        ' an earlier cancel.
        Abbruch = False

        'Gehe durch die Zielordner aller aktuellen Profile
        DBO()
        ' Reads each target folder of the profiles in PofilePool; GROUP BY returns each folder
        ' once.
        Sql("Select Profile.Zielordner")
        Sql("FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id")
        Sql("GROUP BY Profile.zielordner")
        Sql("ORDER BY Profile.zielordner DESC;")
        DSO()

        Logfile.Schreibe(MeinLogfile, "Suche leere Zielordner", True, True)

        AlleOrdner = New ArrayList
        Do While Ds.Read

            Zielordner = Ds("zielordner")

            Status.Show(Status.StatusAktion.Zeigen, 0, "Prüfe " & Zielordner)

            ' The target folder itself is added too, so a target that is completely empty can be
            ' removed as well.
            AlleOrdner.Add(Zielordner)

            GetAllDirectory(Zielordner, AlleOrdner)
            Doevent()
        Loop

        'alle leeren Zielordner löschen
        LeereOrdnerLöschen(AlleOrdner, False)

        ' The connection is closed only after the folder pass. Folders that could not be deleted
        ' were not logged, because LeereOrdnerLöschen was called with False.
        DBC()
        Status.Show(Status.StatusAktion.Fertig, 100, "")

        Return True

    End Function

    'löscht alle leeren Ordner einer Ordnerliste
    Public Function LeereOrdnerLöschen(ByVal MyFolders As ArrayList, ByVal FehlerProtokollieren As Boolean)

        Dim HatDateien As Boolean

        ' A ListBox that is never shown serves only as a sorted list of strings.
        Dim MyList As New ListBox
        Dim Ordner As String
        Dim MyIndex As Integer
        Dim File As String
        ' The local variables File and Directory hide the System.IO types of the same name, which
        ' is why the loop below writes System.IO.Directory in full.
        Dim Directory As String

        For Each Ordner In MyFolders
            MyList.Items.Add(Ordner)
            Doevent()
        Next

        ' Sorting places each parent before its children, because a parent path is a prefix of its
        ' child's path. Walking backwards therefore handles the deepest folders first, so a parent
        ' whose last child was just deleted is already empty when checked. For example, with C:\a
        ' and an empty C:\a\b, b is removed first and then a.
        MyList.Sorted = True
        ' The result starts as True and becomes False as soon as one empty folder cannot be
        ' deleted.
        LeereOrdnerLöschen = True
        Status.Show(Status.StatusAktion.Zeigen, MyList.Items.Count, "Prüfe Ordner", "Status", False, "", "", True)
        'zuletzt von hinten nach vorne prüfen und löschen
        For MyIndex = MyList.Items.Count - 1 To 0 Step -1

            HatDateien = False

            ' Status.Show returns Abbruch when the user cancels. Abbruch is then set and the
            ' remaining folders stay untouched.
            If Status.Show(Status.StatusAktion.Erhöhen, 100, "Prüfe Ordner " & MyList.Items(MyIndex)) = Status.StatusAktion.Abbruch Then
                Abbruch = True
                Exit For
            End If

            Try

                ' A folder that no longer exists is skipped.
                If System.IO.Directory.Exists(MyList.Items(MyIndex)) Then
                    ' Only whether any file or subfolder exists matters, so each loop stops at its
                    ' first entry.
                    For Each File In System.IO.Directory.GetFiles(MyList.Items(MyIndex))

                        HatDateien = True
                        Exit For

                    Next

                    'Unterordner durchsuchen
                    For Each Directory In System.IO.Directory.GetDirectories(MyList.Items(MyIndex))

                        HatDateien = True
                        Exit For

                    Next

                    If Not HatDateien Then

                        Try
                            System.IO.Directory.Delete(MyList.Items(MyIndex))
                            ' Each deleted folder is written to the log.
                            Logfile.Schreibe(MeinLogfile, MyList.Items(MyIndex), False, False, True)
                        Catch ex As Exception
                            LeereOrdnerLöschen = False
                            If FehlerProtokollieren Then
                                Logfile.Schreibe(MeinLogfile, "Fehler: der leere Ordner " & MyList.Items(MyIndex) & " konnte nicht gelöscht werden", False, False, True)
                            End If
                        End Try
                    End If
                End If

            Catch ex As Exception
                'denn was nicht existiert, muss nicht gelöscht werden
            End Try


        Next

        Status.Show(Status.StatusAktion.Fertig, 100, "")

    End Function

    Public Sub CheckUpdate()

        ' Asks the online update service whether a new "FileLogger" release exists, using
        ' UpdateUrl from the program ini or a built-in default. The update starts only when the
        ' status reports one; any exception disables the live-update menu item.
        Try
            Dim MyStatus As LiveUpdateRuntime.OnlineUpdate.Status = LiveUpdateRuntime.OnlineUpdate.PrüfeAufNeuesUpdate("FileLogger", _
                                                             Ini.IniLese("Standard", "UpdateUrl", "https://www.update-server.example/updates/update.lst", ProgrammIni), True, "alle")

            Select Case MyStatus
                Case LiveUpdateRuntime.OnlineUpdate.Status.OnlineUpdateVorhanden
                    StartLiveUpdate()
            End Select

        Catch ex As Exception
            FileLogger.MenüLiveUpdate.Enabled = False
        End Try

    End Sub

    Public Sub StartLiveUpdate()

        Try
            ' Systray is set to 0 in the ini before the companion processes are handled and the
            ' updater starts.
            Ini.IniSchreibe("Standard", "Systray", 0, ProgrammIni)

            Dallemex.MyRuntimes.GetProcess("flb", True)
            Dallemex.MyRuntimes.GetProcess("fli", True)
            Dallemex.MyRuntimes.GetProcess("fll", True)
            Dallemex.MyRuntimes.GetProcess("fls", True)
            Dallemex.MyRuntimes.GetProcess("flsrestart", True)

            ' Exceptions are swallowed, so a failed start leaves the program running unchanged.
            LiveUpdateRuntime.OnlineUpdate.StartLiveUpdate("FileLogger", IO.Path.GetFileName(Application.ExecutablePath), _
                                           Ini.IniLese("Standard", "UpdateUrl", "https://www.update-server.example/updates/update.lst", ProgrammIni), "alle")
        Catch ex As Exception
        End Try

    End Sub

    'Werte aus der Übergabedatenbank in die Arbeitstabellen übertragen
    Public Sub ÜbergabePool()

        ' Folds the results of a sync run back into the permanent Dateien table. Only the first
        ' row of the pool join is read to choose the branch.
        DBO()

        Sql("Select Profile.profil, Profile.synchrontyp FROM PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id;")
        DSO()

        Dim Synchronisationstyp As Integer

        Ds.Read()
        Synchronisationstyp = Ds("synchrontyp")

        ' The long branch runs for sync types 1, 3, 4 and 5 when the profile is not named
        ' "FastSynch". Every other case takes the short Else branch, which only clears the pool.
        If Ds("profil") <> "FastSynch" And (Synchronisationstyp = 1 Or Synchronisationstyp = 3 Or Synchronisationstyp = 4 Or Synchronisationstyp = 5) Then

            Status.Show(Status.StatusAktion.Zeigen, 14, "Synchronstatus speichern")

            'noch nicht synchronisierte Dateien als synchronisiert markieren
            Sql("UPDATE Quelldateien SET Quelldateien.synchronisiert = -1")
            Sql("WHERE (((Quelldateien.synchronisiert)=0) AND ((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.Identisch & "));")
            DBE()

            ' Types 4 and 5 copy in one direction only, so neither side's stored date and length
            ' is overwritten. For types 1 and 3, the values of the side copied from are mirrored
            ' into the other side's columns.
            If Synchronisationstyp = 4 Or Synchronisationstyp = 5 Then

                ' Bei Quelle <-- Ziel die Quelldateien nicht aktualiseren
                ' Bei Quelle --> Ziel die Zieldateien nicht aktualiseren

            Else

                '***** die Quelldateien aktualisieren, Update Quelldateien
                Sql("UPDATE Quelldateien SET Quelldateien.quelldatei_datum = [zieldatei_datum], Quelldateien.quelldatei_länge = [zieldatei_länge]")
                ' Rows whose target was new or changed, and so was copied to the source, take the
                ' target's date and length as their source values.
                Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.NeuRechts & ")) OR (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.GeändertRechts & "));")
                DBE()

            End If

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            If Synchronisationstyp = 4 Or Synchronisationstyp = 5 Then
                ' Bei Quelle <-- Ziel die Quelldateien nicht aktualiseren
                ' Bei Quelle --> Ziel die Zieldateien nicht aktualiseren
            Else
                '***** die Zieldateien aktualisieren, Update Zieldateien
                Sql("UPDATE Quelldateien SET Quelldateien.zieldatei_datum = [quelldatei_datum], Quelldateien.zieldatei_länge = [quelldatei_länge]")
                ' Mirror of the step above: rows whose source was new or changed take the source's
                ' values for the target.
                Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.NeuLinks & ")) OR (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.GeändertLinks & "));")
                DBE()

            End If

            ' Clears the -1 marks on Quelldateien and Dateien and the löschen marks on Dateien, so
            ' the following steps can set them afresh.
            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            'alle sperren wieder zurücksetzen
            Sql("UPDATE Quelldateien SET Quelldateien.aktualisiert = 0  where aktualisiert=-1")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            Sql("UPDATE dateien SET aktualisiert=0 where aktualisiert=-1")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            Sql("UPDATE dateien SET löschen=0 where löschen=-1;")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            ' Marks every Dateien row of the pool profiles for deletion. Rows still found in the
            ' pool are unmarked below, so whatever stays marked is deleted.
            Sql("UPDATE PofilePool INNER JOIN Dateien ON PofilePool.profil_id = Dateien.profil_id SET Dateien.löschen = -1;")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            ' Pool rows with status Alle or a deleted status are dropped here, so their Dateien
            ' rows stay marked and are deleted later.
            Sql("delete * FROM Quelldateien")
            Sql("WHERE (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.Alle & ")) OR (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.GelöschtLinks & ")) OR (((Quelldateien.synchronstatus_aktuell)=" & Synchronstatus.GelöschtRechts & "));")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            'Status aktualisieren
            Sql("UPDATE Quelldateien INNER JOIN Dateien ON Quelldateien.datei_id = Dateien.datei_id ")
            Sql("SET Dateien.quelldatei_datum = [Quelldateien].[quelldatei_datum], ")
            Sql("Dateien.quelldatei_länge = [Quelldateien].[quelldatei_länge], ")
            Sql("Dateien.zieldatei_datum = [Quelldateien].[zieldatei_datum], ")
            Sql("Dateien.zieldatei_länge = [Quelldateien].[zieldatei_länge], ")
            Sql("Dateien.aktualisiert = -1, ")
            Sql("Dateien.löschen = 0, Quelldateien.aktualisiert = -1")
            Sql("WHERE (((Quelldateien.synchronstatus_original)>=" & Synchronstatus.Identisch & ") AND ((Quelldateien.synchronisiert)=-1));")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            'Kein Eintrag
            Sql("UPDATE Quelldateien INNER JOIN Dateien ON Quelldateien.datei_id = Dateien.datei_id SET Quelldateien.aktualisiert = -1, Dateien.löschen = 0;")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            ' Synchronized pool rows that have no Dateien counterpart become new Dateien rows,
            ' marked as updated and not for deletion.
            Sql("INSERT INTO Dateien ( profil_id, quelldatei_ordner, quelldatei_name, quelldatei_datum, quelldatei_länge, zieldatei_ordner, zieldatei_name, zieldatei_datum, zieldatei_länge, aktualisiert,löschen )")
            Sql("SELECT Quelldateien.profil_id, Quelldateien.quelldatei_ordner, Quelldateien.quelldatei_name, Quelldateien.quelldatei_datum, Quelldateien.quelldatei_länge, Quelldateien.zieldatei_ordner, Quelldateien.zieldatei_name, Quelldateien.zieldatei_datum, Quelldateien.zieldatei_länge, -1 AS Ausdr1, 0 AS Ausdr2")
            Sql("FROM Quelldateien")
            Sql("where Quelldateien.aktualisiert=0 and synchronisiert = -1")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            ' Deletes the Dateien rows of the pool profiles that no pool row matched.
            Sql("DELETE * FROM Dateien WHERE löschen=-1;")
            DBE()

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            ' Counts pool rows whose original status is above Identisch but which were not
            ' synchronized, that is, differences still open.
            Sql("SELECT Count(*) AS anzahl")
            Sql("FROM Quelldateien")
            Sql("WHERE (((Quelldateien.synchronstatus_original)>" & Synchronstatus.Identisch & ") AND ((Quelldateien.synchronisiert)=0));")
            DSO()
            Ds.Read()


            Status.Show(Status.StatusAktion.Erhöhen, 100, "")
            'Pool löschen
            If Ds("anzahl") = 0 Then
                ' With nothing open, datei_id is cleared on Dateien rows with a positive id and
                ' both working tables are emptied.
                Sql("UPDATE Dateien SET Dateien.datei_id = null WHERE (((Dateien.datei_id)>0));")
                DBE()

                Sql("DELETE * FROM Quelldateien;")
                DBE()
                Sql("DELETE * FROM Zieldateien;")
                DBE()
            Else
                'z.B. bei bidirektionaler Synchro Quell --> Ziel enthalten die Quelldatei in Anwendung auch noch Zieldatei
                'diese sind also noch nicht synchronisiert

                Sql("update Quelldateien")
                ' With differences still open, synchronized rows get both statuses reset to 0,
                ' while unsynchronized rows keep theirs.
                Sql("set synchronstatus_original=0, synchronstatus_aktuell=0")
                Sql("WHERE (((Quelldateien.synchronstatus_original)>0) AND ((Quelldateien.synchronisiert)=-1));")
                DBE()

            End If

            Status.Show(Status.StatusAktion.Erhöhen, 100, "")

        Else

            'Pool für nicht helfende Synchronisation leeren
            Sql("DELETE * FROM Quelldateien where synchronisiert=-1;")
            DBE()

            Sql("DELETE * FROM Zieldateien;")
            DBE()

        End If

        Status.Show(Status.StatusAktion.Fertig, 100, "")

    End Sub

    'prüft ob das Objekt im aktuellen Ignorierkatalog erfasst ist
    Public Function ignoriere(ByVal text As String, Optional ByVal IstOrdner As Boolean = False) 'As Boolean

        ' Tests the text against myIgnorieren as a case-insensitive substring search. In normal
        ' mode a match means ignore. With cmdIgnoreFalse the list names what to keep: folders
        ' always count as matched, bracketed entries such as [temp] undo a match, and the result
        ' is inverted at the end.
        Dim rueckgabe As Boolean = False

        If Not IsNothing(myIgnorieren) Then

            ' An empty list ignores nothing, and the System Volume Information rule further down
            ' does not apply then either.
            If myIgnorieren.Length > 0 Then

                ' Folders get a trailing backslash so that entries ending in \ can match them, and
                ' they start out as matched.
                If cmdIgnoreFalse And IstOrdner Then
                    text &= "\"
                    rueckgabe = True
                End If

                If Not IsNothing(myIgnorieren) Then

                    Dim SuchText As String

                    For Each SuchText In myIgnorieren

                        ' Entries are trimmed, so spaces around list items do not affect matching.
                        SuchText = Trim(SuchText)

                        ' Entries containing a path separator are tried with / and then with \, so
                        ' the entry a\b matches text containing either a/b or a\b.
                        If InStr(SuchText, "\") > 0 Or InStr(SuchText, "/") > 0 Then

                            SuchText = Replace(SuchText, "\", "/")

                            If InStr(LCase(text), LCase(SuchText)) > 0 Then
                                rueckgabe = True
                                Exit For
                            End If

                            SuchText = Replace(SuchText, "/", "\")

                            If InStr(LCase(text), LCase(SuchText)) > 0 Then
                                rueckgabe = True
                                Exit For
                            End If


                        Else
                            If InStr(LCase(text), LCase(SuchText)) > 0 Then
                                rueckgabe = True
                                Exit For
                            End If

                        End If

                    Next SuchText

                End If

                ' Runs only when something matched: any bracketed entry found in the text clears
                ' the match.
                If cmdIgnoreFalse And rueckgabe Then

                    Dim SuchText As String

                    For Each SuchText In myIgnorieren
                        If SuchText.StartsWith("[") And SuchText.EndsWith("]") Then

                            SuchText = SuchText.Substring(1, SuchText.Length - 2)

                            If InStr(SuchText, "\") > 0 Or InStr(SuchText, "/") > 0 Then

                                SuchText = Replace(SuchText, "\", "/")

                                If InStr(LCase(text), LCase(SuchText)) > 0 Then
                                    rueckgabe = False
                                    Exit For
                                End If

                                SuchText = Replace(SuchText, "/", "\")

                                If InStr(LCase(text), LCase(SuchText)) > 0 Then
                                    rueckgabe = False
                                    Exit For
                                End If

                            Else

                                If InStr(LCase(text), LCase(SuchText)) > 0 Then
                                    rueckgabe = False
                                    Exit For
                                End If

                            End If

                        End If

                    Next SuchText

                End If

                If cmdIgnoreFalse Then

                    ' For example, with the entries ".doc" and "[temp]": C:\x\a.doc matches and is
                    ' kept (False), and C:\x\a.txt matches nothing and is ignored (True).
                    ' C:\temp\a.doc matches ".doc", but "[temp]" clears the match, so it is
                    ' ignored too.
                    Return TrueRev(rueckgabe)
                End If

            End If

        Else

            ' Without any ignore list, only a drive's System Volume Information folder is ignored,
            ' unless SystemVolumeInformationIgnorieren is False in the ini.
            If LCase(text).Contains(":\system volume information") And CBool(Ini.IniLese("Standard", "SystemVolumeInformationIgnorieren", True, ProgrammIni)) Then

                Return True

            End If

        End If

        Return rueckgabe

    End Function

    'Merken der letzten Datenbank in die Ini-Datei
    Public Sub LetzteDatenbankMerken()

        Dim myLetzteProjekte() As String = New String() {}
        ' The ini value is a list of quoted paths joined by quote, semicolon, quote. Splitting on
        ' that sequence leaves a stray quote only on the first and last parts, e.g.
        ' "C:\a.mdb";"C:\b.mdb" gives "C:\a.mdb and C:\b.mdb". These quotes are stripped below.
        Dim myInientry() As String = Split(Ini.IniLese("Standard", "LetzteProjekte", "", ProgrammIni), Chr(34) & ";" & Chr(34))

        ReDim Preserve myLetzteProjekte(0)

        ' The current database comes first, followed by the remembered entries whose files still
        ' exist.
        myLetzteProjekte(0) = Database.Datenbank.DataSource

        Dim QuotedProjekt As String
        Dim Zähler As Long
        Dim myEntry As String


        For Each myEntry In myInientry

            If Trim(myEntry) <> "" Then

                myEntry = Replace(myEntry, Chr(34), "")

                If File.Exists(myEntry) Then

                    ReDim Preserve myLetzteProjekte(myLetzteProjekte.Length)
                    myLetzteProjekte(myLetzteProjekte.Length - 1) = myEntry

                End If

            End If

        Next

        QuotedProjekt = Chr(34) & Database.Datenbank.DataSource & Chr(34)

        Dim Projekt As String

        For Each Projekt In myLetzteProjekte

            ' Entries equal to the current database are skipped, because it already opens
            ' QuotedProjekt. The comparison ignores case and outer spaces, so a remembered copy of
            ' the current path is dropped too.
            If LCase(Trim(Database.Datenbank.DataSource)) <> LCase(Trim(Projekt)) Then

                QuotedProjekt &= ";" & Chr(34) & Projekt & Chr(34)
                Zähler += 1

            End If

            ' The loop stops after the 11th other project, so the ini keeps at most 12 entries
            ' including the current one.
            If Zähler > 10 Then Exit For

        Next Projekt

        QuotedProjekt = Trim(QuotedProjekt)

        If QuotedProjekt <> "" Then
            Ini.IniSchreibe("Standard", "LetzteProjekte", QuotedProjekt, ProgrammIni)
        End If

        ' Both menus are rebuilt from the value just written.
        HoleLetzteProjekte()

    End Sub

    'holen der letzten Datenbanken aus der Ini-Datei
    Public Sub HoleLetzteProjekte()

        ' Both drop-downs are cleared first, so repeated calls do not add duplicates.
        FileLogger.MenüZuletztGeöffneteProjekte.DropDownItems.Clear()
        FileLogger.ToolbarZuletztGeöffneteProjekte.DropDownItems.Clear()

        Dim myInientry() As String = Split(Ini.IniLese("Standard", "LetzteProjekte", "", ProgrammIni), Chr(34) & ";" & Chr(34))

        Dim myEntry As String
        Dim Zähler As Long

        For Each myEntry In myInientry

            If Trim(myEntry) <> "" Then
                myEntry = Replace(myEntry, Chr(34), "")
                Zähler += 1
                ' Menu entries get "&1", "&2" and so on, so the number works as a keyboard
                ' accelerator; toolbar entries show the plain path.
                FileLogger.MenüZuletztGeöffneteProjekte.DropDownItems.Add("&" & Zähler & " " & myEntry)
                FileLogger.ToolbarZuletztGeöffneteProjekte.DropDownItems.Add(myEntry)
            End If

        Next


    End Sub

    'Merkt, welche Dateien schon synchronisiert oder ersetzt bzw. gelöscht wurden
    Public Sub IstSynchronisiert(ByVal DateiId As Long, ByVal QuellDatum As String, ByVal Quelldateilänge As String, ByVal ZielDatum As String, ByVal Zieldateilänge As String)

        ' Each processed file adds one quoted, semicolon-separated row to a CSV file in
        ' AppData\Temp. The header line is written only when the file does not yet exist, and
        ' MarkiereSynchronisierteDateien later imports the file and deletes it.
        Dim SyncedFile As String = AppData & "Temp\IstSynchronisiert.csv"
        If Not File.Exists(SyncedFile) Then
            FileOutput(SyncedFile, Chr(34) & "datei_id" & Chr(34) & ";" & Chr(34) & "quelldatum" & Chr(34) & ";" & Chr(34) & "quelldateilänge" & Chr(34) & ";" & Chr(34) & "zieldatum" & Chr(34) & ";" & Chr(34) & "zieldateilänge" & Chr(34))

        End If

        FileAppend(SyncedFile, Chr(34) & DateiId & Chr(34) & ";" & Chr(34) & QuellDatum & Chr(34) & ";" & Chr(34) & Quelldateilänge & Chr(34) & ";" & Chr(34) & ZielDatum & Chr(34) & ";" & Chr(34) & Zieldateilänge & Chr(34))

    End Sub

    'Hole die Infos der oberen Function und markiere in den Quelldateien die schon synchronisierten Dateien
    Public Sub MarkiereSynchronisierteDateien()

        Dim SyncedFile As String = AppData & "Temp\IstSynchronisiert.csv"
        If File.Exists(SyncedFile) Then

            ' tmp is created by SELECT … INTO from dummy values, so its columns get number and
            ' date types; it is then emptied before the import.
            DropTable("tmp")

            Sql("SELECT 0 AS datei_id, CDate('1.1.2000') AS quelldatum, 0 AS quelldateilänge , CDate('1.1.2000') AS zieldatum, 0 AS zieldateilänge INTO tmp;")
            DBE()

            Sql("delete * from tmp;")
            DBE()

            ' schema.ini in the Temp folder tells the text driver how to read the CSV columns, so
            ' it must be written before the INSERT reads the file.
            WriteRessource(My.Resources.SchemaIstSynchronisiert, "schema.ini")

            ' The CSV is read through the text driver as a table of the Temp folder and appended
            ' to tmp.
            Sql("INSERT INTO [tmp] SELECT * FROM [Text;DATABASE=" & AppData & "\Temp].[IstSynchronisiert.csv]")
            DBE()

            ' Processed files take their stored dates and lengths from the CSV, and those still
            ' unsynchronized are then marked as synchronized.
            Sql("UPDATE tmp INNER JOIN Quelldateien ON tmp.datei_id = Quelldateien.datei_id SET Quelldateien.quelldatei_datum = [tmp].[quelldatum], Quelldateien.quelldatei_länge = [tmp].[quelldateilänge], Quelldateien.zieldatei_datum = [tmp].[zieldatum], Quelldateien.zieldatei_länge = [tmp].[zieldateilänge];")
            DBE()

            Sql("UPDATE Quelldateien INNER JOIN tmp ON Quelldateien.datei_id = tmp.datei_id SET Quelldateien.synchronisiert = -1 WHERE (((Quelldateien.synchronisiert)=0));")
            DBE()

            DropTable("tmp")
            ' Deleting the CSV lets the next run start a fresh file with its header.
            Kill(SyncedFile)

        End If

    End Sub

    Public Sub FileOutput(ByVal Datei As String, ByVal Zeichenfolge As String)

        ' Creates the folder when the path contains one; a bare name such as "flsdown" is written
        ' to the current directory. The file is overwritten in the system default encoding, with a
        ' line break added.
        If Path.GetDirectoryName(Datei) <> "" Then
            Directory.CreateDirectory(Path.GetDirectoryName(Datei))
        End If

        My.Computer.FileSystem.WriteAllText(Datei, Zeichenfolge & vbNewLine, False, System.Text.Encoding.Default)

    End Sub

    Public Sub FileAppend(ByVal Datei As String, ByVal Zeichenfolge As String)

        ' Works like FileOutput but appends, so each call adds one line.
        If Path.GetDirectoryName(Datei) <> "" Then
            Directory.CreateDirectory(Path.GetDirectoryName(Datei))
        End If

        My.Computer.FileSystem.WriteAllText(Datei, Zeichenfolge & vbNewLine, True, System.Text.Encoding.Default)

    End Sub

    'Ladet das Fehler.log
    Public Sub LadeFehlerLog()

        'Fehlerlog öffnen, falls Fehler
        If Not cmdAutoStart And Ini.IniLese("Standard", "Fehler", False, ProgrammIni) Then

            ' Runs only for interactive starts with the ini flag Fehler set: the error log is
            ' opened, and the user may delete it.
            If File.Exists(AppData & "Logfiles\" & "fehler.log") Then

                Meldung.Msg("Bei der letzten Synchronisation sind Fehler aufgetreten.", Meldung.Stil.Information)
                MyRuntimes.Autostart(AppData & "Logfiles\" & "fehler.log")
                If Meldung.Msg("Fehler-Logdatei löschen?", Meldung.Stil.JaNein) = Meldung.Ergebnis.Ja Then
                    Try
                        Kill(AppData & "Logfiles\" & "fehler.log")
                    Catch ex As Exception
                    End Try
                End If

            End If
        End If
        ' The flag is cleared on every call, so the prompt appears only once for each run that set
        ' it.
        Ini.IniSchreibe("Standard", "Fehler", False, ProgrammIni)

    End Sub

    'Ladet das letzte Logiles
    Public Sub LadeletztesLog()

        'Programmstart klären(Login mit letztem Fenster)
        If Ini.IniLese("Standard", "LetztesLogfile", "", ProgrammIni) <> "" Then

            ' The entry is cleared only when the file still exists; if the file is missing, the
            ' entry stays set.
            If File.Exists(Ini.IniLese("Standard", "LetztesLogfile", "", ProgrammIni)) Then

                If Meldung.Msg("Soll die Log-Datei der letzten automatischen Synchronisation angezeigt werden?", Meldung.Stil.JaNein) = Meldung.Ergebnis.Ja Then
                    MyRuntimes.Autostart(Ini.IniLese("Standard", "LetztesLogfile", "", ProgrammIni))
                End If

                Ini.IniSchreibe("Standard", "LetztesLogfile", "", ProgrammIni)
            End If
        End If

    End Sub

    'Hilfe aufrufen (über die ini-Datei ist es möglich mehrere Hilfen zu konfigurieren)
    Public Sub ZeigeHilfe(ByVal Formular As Form)

        ' The help file is looked up by the form's Name in hilfe\hilfe.ini below the working
        ' folder; a form with no entry opens nothing.
        Dim HilfeDatei As String = Ini.IniLese("Standard", Formular.Name, "", Arbeitsverzeichnis & "\hilfe\hilfe.ini")

        If HilfeDatei <> "" Then
            MyRuntimes.Autostart(HilfeDatei)
        End If

    End Sub

    'holt die Überga0beparameter von der Kommanozeile
    Public Sub HoleKommandozeile(Optional ByVal Kommandos As String = "", Optional ByVal Dateiname As String = "")

        ' Commands passed in are used as given. Otherwise, Dateiname or the process command line
        ' is used, and it may name a file that holds the commands.
        If Not Kommandos = "" Then
            'Nichts, was getan werden muss
        Else

            If Dateiname = "" Then
                Kommandos = MyRuntimes.HoleKommandozeile
            Else
                Kommandos = Dateiname
            End If

            ' All double quotes are removed. If what remains names an existing file, that file's
            ' content, without the line break FLL ends it with, is used as the command line.
            Kommandos = Replace(Kommandos, Chr(34), "")

            If File.Exists(Kommandos) Then
                Kommandos = Replace(MyIO.FileInput(Kommandos), vbNewLine, "")
            End If

        End If

        Dim myFehler As Boolean

        If Not Kommandos = "" Then

            ' All switches are reset first, so anything missing from this command line falls back
            ' to its default.
            Standard.SetzeAutostartZurück()

            Try

                ' The leading space lets the first option be split off by " /" like the others.
                ' For example, "/db:x.mdb /profil:5 /autostart" becomes "", "db:x.mdb", "profil:5"
                ' and "autostart". Values may contain spaces, but not the sequence " /".
                Kommandos = " " & Kommandos

                Dim myArguments As String() = Split(Kommandos, " /")
                Dim Zeile As String

                For Each Zeile In myArguments

                    ' Option names are matched by prefix without regard to case, while values keep
                    ' their case. The value is whatever follows the fixed prefix length, e.g.
                    ' Substring(3) after "db:".
                    If LCase(Zeile).StartsWith("db:") Then
                        cmdDatabase = Zeile.Substring(3)
                    End If

                    If LCase(Zeile).StartsWith("profil:") Then
                        ' Numeric and Boolean values are converted implicitly. Text that cannot be
                        ' converted throws: the Catch below reports it, and later options on the
                        ' line are not read.
                        cmdProfil = Zeile.Substring(7)
                        cmdProfilStart = True
                    End If

                    If LCase(Zeile).StartsWith("profilalternativ:") Then
                        cmdProfilAlternativ = Zeile.Substring(17)
                    End If

                    If LCase(Zeile).StartsWith("autostart") Then
                        cmdAutoStart = True
                    End If

                    If LCase(Zeile).StartsWith("ignorefalse") Then
                        cmdIgnoreFalse = True
                    End If

                    If LCase(Zeile).StartsWith("killdir") Then
                        cmdKillDir = True
                    End If

                    If LCase(Zeile).StartsWith("shutdown:") Then
                        cmdShutdown = Zeile.Substring(9)
                    End If

                    If LCase(Zeile).StartsWith("directcopy") Then
                        cmdDirectCopy = True
                    End If

                    If LCase(Zeile).StartsWith("drives:") Then
                        cmdDrives = Zeile.Substring(7).Split("_"c)
                    End If

                    If LCase(Zeile).StartsWith("drivearound") Then
                        cmdDriveAround = True
                    End If

                    If LCase(Zeile).StartsWith("generation:") Then
                        cmdGenerationen = Zeile.Substring(11)
                    End If

                    If LCase(Zeile).StartsWith("suffixisroot") Then
                        cmdSuffixIsRoot = True
                    End If

                    ' This prefix also matches "generationenfullhdreserve:", so giving the reserve
                    ' turns this switch on as well.
                    If LCase(Zeile).StartsWith("generationenfullhd") Then
                        cmdGenerationenFullHD = True
                    End If

                    If LCase(Zeile).StartsWith("generationenfullhdreserve:") Then
                        cmdGenerationenFullHDReserve = Zeile.Substring(26)
                    End If

                    If LCase(Zeile).StartsWith("generationumbenennen") Then
                        cmdGenerationUmbenennen = True
                    End If

                    If LCase(Zeile).StartsWith("urlvorher:") Then
                        cmdURLVorher = Zeile.Substring(Len("urlvorher:"))
                    End If

                    If LCase(Zeile).StartsWith("urlvorherwait:") Then
                        cmdURLVorherWait = Zeile.Substring(14)
                    End If

                    If LCase(Zeile).StartsWith("url:") Then
                        cmdURL = Zeile.Substring(Len("url:"))
                    End If

                    If LCase(Zeile).StartsWith("urlwait:") Then
                        cmdURLWait = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("url2:") Then
                        cmdURL2 = Zeile.Substring(Len("url2:"))
                    End If

                    If LCase(Zeile).StartsWith("url2wait:") Then
                        cmdURL2Wait = Zeile.Substring(9)
                    End If


                    If LCase(Zeile).StartsWith("generationsuffix:") Then
                        cmdGenerationSuffix = Zeile.Substring(Len("generationsuffix:"))
                    End If

                    If LCase(Zeile).StartsWith("timer:") Then
                        cmdTimer = Zeile.Substring(6)
                    End If

                    If LCase(Zeile).StartsWith("timermo:") Then
                        cmdTimerMo = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timerdi:") Then
                        cmdTimerDi = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timermi:") Then
                        cmdTimerMi = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timerdo:") Then
                        cmdTimerDo = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timerfr:") Then
                        cmdTimerFr = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timersa:") Then
                        cmdTimerSa = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timerso:") Then
                        cmdTimerSo = Zeile.Substring(8)
                    End If

                    If LCase(Zeile).StartsWith("timerwait:") Then
                        cmdTimerWait = Zeile.Substring(10)
                    End If

                    If LCase(Zeile).StartsWith("emailto1:") Then
                        cmdEmailTo1 = Zeile.Substring(9)
                    End If

                    If LCase(Zeile).StartsWith("emailto2:") Then
                        cmdEmailTo2 = Zeile.Substring(9)
                    End If

                    If LCase(Zeile).StartsWith("emailto2error") Then
                        cmdEmailTo2Error = True
                    End If

                    If LCase(Zeile).StartsWith("smtpserver:") Then
                        cmdSmtpServer = Zeile.Substring(11)
                    End If

                    If LCase(Zeile).StartsWith("user:") Then
                        cmdUser = Zeile.Substring(5)
                    End If

                    If LCase(Zeile).StartsWith("passwort:") Then
                        cmdPasswort = MyStrings.Entschlüsseln(myGUID, Zeile.Substring(9))
                    End If

                    If LCase(Zeile).StartsWith("sendlogfile") Then
                        cmdAnhangLogfile = True
                    End If

                    If LCase(Zeile).StartsWith("senderrorlog") Then
                        cmdFehlerLogSeparat = True
                    End If

                    If LCase(Zeile).StartsWith("freespace:") Then
                        cmdFreespace = Zeile.Substring(10)
                    End If

                    If LCase(Zeile).StartsWith("logfilesize:") Then
                        cmdLogfileSize = CLng(Zeile.Substring(12))
                    End If

                Next

            Catch ex As Exception
                Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "Fehler bei Übergabe der Befehlszeilenparameter.")
                myFehler = True
            End Try

            ' /db: is required; a database that is given is also stored as Projektdatenbank in the
            ' program ini.
            If cmdDatabase = "" Then
                Meldung.Msg("In der Befehlszeile muss der Parameter /db: mit dem Datenbanknamen angegeben werden.")
                myFehler = True
            Else
                Ini.IniSchreibe("Standard", "Projektdatenbank", cmdDatabase, ProgrammIni)
            End If

            If cmdProfil = 0 Then
                Meldung.Msg("In der Befehlszeile muss der Parameter /profil: mit dem Namen des Profils angegeben werden.")
                myFehler = True
            End If

            ' After any error, every switch is back at its default, e.g. cmdAutoStart is False.
            If myFehler Then SetzeAutostartZurück()

            cmdGenerationlogName = cmdGenerationSuffix
            If cmdGenerationlogName = "" Then cmdGenerationlogName = "FileLogger"
            cmdGenerationlogName = Trim(cmdGenerationlogName) & " "

        End If

    End Sub

    'setzt alle Kommandozeilenparameter zurück
    Public Function SetzeAutostartZurück() As Boolean

        ' Clears LetztesLogfile in the ini and resets the main switches. The fields not reset
        ' include the URL and wait settings, the timer day switches, cmdIgnoreFalse, the drive
        ' names, cmdGenerationUmbenennen, cmdFreespace and cmdLogfileSize; these keep earlier
        ' values.
        Ini.IniSchreibe("Standard", "LetztesLogfile", "", ProgrammIni)

        cmdDatabase = ""

        cmdProfil = 0
        cmdProfilAlternativ = 0
        cmdProfilStart = False
        cmdShutdown = 0

        cmdAutoStart = False
        cmdKillDir = False
        cmdDirectCopy = False

        cmdDrives = Nothing

        cmdGenerationen = 1
        cmdGenerationSuffix = "Sicherung"
        cmdSuffixIsRoot = False
        cmdTimer = ""
        cmdEmailTo1 = ""
        cmdEmailTo2 = ""
        cmdEmailTo2Error = False
        cmdSmtpServer = ""
        cmdUser = ""
        cmdPasswort = ""
        cmdAnhangLogfile = False
        cmdFehlerLogSeparat = False

    End Function

    'komprimieren mit GZIP
    Public Function LogfileKomprimieren(ByVal Datei As String) As Boolean

        Try

            ' Writes a ZIP archive named logfile.zip next to the given file at the highest level,
            ' 9. File.Create replaces any existing archive of that name.
            Dim s As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(Path.GetDirectoryName(Datei) & "\logfile.zip"))
            s.SetLevel(9)

            Dim stream As FileStream = File.OpenRead(Datei)

            ' The whole file is read into one buffer the size of the file; an empty file gives an
            ' empty buffer and an empty entry.
            Dim buffer(CInt(stream.Length) - 1) As Byte

            stream.Read(buffer, 0, buffer.Length)

            Dim entry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Path.GetFileName(Datei))

            ' The entry keeps the file's own last-write time and only its file name.
            entry.DateTime = FileDateTime(Datei)

            s.PutNextEntry(entry)

            s.Write(buffer, 0, buffer.Length)

            stream.Close()

            s.Finish()

            s.Close()

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    'schreibt eine Resource in eine Datei
    Public Sub WriteRessource(ByVal Ressource As String, ByVal Dateiname As String)

        ' FreeFile supplies an unused file number, so this does not collide with the fixed numbers
        ' 1 and 2 used elsewhere. The file is overwritten, and PrintLine adds a line break at the
        ' end.
        Dim FreeFileNo As Integer = FreeFile()
        FileOpen(FreeFileNo, AppData & "Temp\" & Dateiname, OpenMode.Output)
        PrintLine(FreeFileNo, Ressource)
        FileClose(FreeFileNo)

    End Sub

    'Prüft ob das Programm mit Admin-Rechten läuft
    Public Function IsUserAdmin() As Boolean

        ' The cast throws unless the current principal is a WindowsPrincipal; IsInRole then checks
        ' membership in the built-in Administrators group.
        Dim wi As WindowsPrincipal = CType(My.User.CurrentPrincipal, WindowsPrincipal)
        Return wi.IsInRole(WindowsBuiltInRole.Administrator)

    End Function

    'stellt sicher, dass FileLogger im Systray läuft, wenn das Programm über die Einstellung automatisch in die Autostartgruppe aufgenommen wird
    Public Sub PrüfeSystray(Optional ByVal aktivieren As Boolean = False)

        ' Removes any FileLogger.lnk from the user's Startup folder; autostart then depends only
        ' on the Run registry value below.
        Dim Autostartordner As String = MyStrings.Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Startup), False)

        Dim FLSPath As String = MyStrings.Backslash(Application.StartupPath, False) & "FLS.exe"

        Try
            If File.Exists(Autostartordner & "FileLogger.lnk") Then
                Kill(Autostartordner & "FileLogger.lnk")
            End If
        Catch ex As Exception
        End Try

        Try

            Dim EintragPfad As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"

            ' When SystrayAutostart (default True) is set or aktivieren is passed, the Run value
            ' FileLoggerSystray points to FLS.exe in the program folder, provided that file
            ' exists. Otherwise the value is set to an empty string.
            If CBool(Ini.IniLese("Standard", "SystrayAutostart", True, ProgrammIni) Or aktivieren) Then

                If File.Exists(FLSPath) Then
                    My.Computer.Registry.SetValue(EintragPfad, "FileLoggerSystray", FLSPath)

                End If

            Else

                My.Computer.Registry.SetValue(EintragPfad, "FileLoggerSystray", "")

            End If

        Catch ex As Exception
        End Try


        ' If no fls process is running, fls.exe and flsrestart.exe are started minimized from the
        ' current directory, each only if it exists there.
        If MyRuntimes.GetProcess("fls") = 0 Then

            If File.Exists("fls.exe") Then
                Shell(Path.GetFullPath("fls.exe"), AppWinStyle.MinimizedFocus)
            End If

            If File.Exists("flsrestart.exe") Then
                Shell(Path.GetFullPath("flsrestart.exe"), AppWinStyle.MinimizedFocus)
            End If

        End If

    End Sub

    'Ermittlet, ob es ein Programmordner ist, welcher zum Debuggen vorgesehn ist,
    'denn dann ist die Datei file.vshost.exe im Programmordner abgelebt
    Public Function IstDebugOrdner() As Boolean

        ' Any *.vshost.exe file in the program folder marks the folder as a debug folder.
        Return (System.IO.Directory.GetFiles(System.Windows.Forms.Application.StartupPath, "*.vshost.exe").Count > 0)

    End Function

    'Dreht ein boolean um
    Public Function TrueRev(ByVal Wert As Boolean)
        ' Returns the negated value, typed as Object.
        If Wert Then
            Return False
        Else
            Return True
        End If
    End Function

    'Versendet übers Outlook oder, falls kein Outlook installiert ist, eine Eml-Datei
    Public Sub MapiMail(ByVal Betreff As String, ByVal Emailtext As String, ByVal Empfänger As String, Optional ByVal Anhänge As ArrayList = Nothing)


        ' Builds one MAPI message with a single To recipient and every path in Anhänge as an
        ' attachment, then sends it directly; with Anhänge set to Nothing, the mail has no
        ' attachments.
        Dim emailSender As New SendFileTo.MAPI()

        emailSender.AddRecipientTo(Empfänger)

        Dim MyAnhang As String

        If Not IsNothing(Anhänge) Then

            For Each MyAnhang In Anhänge

                emailSender.AddAttachment(MyAnhang)

            Next

        End If

        emailSender.SendMailDirect(Betreff, Emailtext)

    End Sub

    'hole die unixzeit
    Public Function UnixZeit(Optional ByVal Datum As Object = Nothing) As Long

        ' Counts the seconds from 1.1.1970 local time to the date, then subtracts the UTC offset
        ' in whole hours. The offset text starts with its sign and two hour digits, e.g. "+01:00"
        ' gives 1, so 3600 seconds are subtracted. A minute part such as the :30 in +05:30 is
        ' dropped, and a value that is not a date, including Nothing, means Now.
        Dim UnixNullpunkt As Date = CDate("1.1.1970 00:00:00")
        Dim MyDatum As New Date
        If IsDate(Datum) Then
            MyDatum = CDate(Datum)
        Else
            MyDatum = Now
        End If

        Return DateDiff(DateInterval.Second, UnixNullpunkt, MyDatum) - (Val(MyDatum.ToString("zzzz").Substring(0, 3)) * 3600)

    End Function

    'zipt eine Arraylist mit den entsprechenden Dateien
    Public Sub DateiListeZippen(ByVal DateiListe As ArrayList, ByVal Komprimieren As Boolean)

        ' Old file.zip and file.zip.gz files in AppData\Temp are removed, so the new archive and
        ' the gzip output start fresh.
        If File.Exists(AppData & "Temp\file.zip") Then
            Kill(AppData & "Temp\file.zip")
        End If

        If File.Exists(AppData & "Temp\file.zip.gz") Then
            Kill(AppData & "Temp\file.zip.gz")
        End If

        Dim s As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(AppData & "Temp\file.zip"))

        Try

            ' Level 0 stores the files without compression; compression, when requested, is left
            ' to gzip afterwards.
            s.SetLevel(0)

            ' Dim buffer(4096) creates 4097 bytes, which serve as the copy buffer for every entry.
            Dim buffer(4096) As Byte

            Dim MyDatei As String

            For Each MyDatei In DateiListe.ToArray()

                Dim stream As FileStream = File.OpenRead(MyDatei)
                Try
                    ' Each entry uses only the file name, is stamped with the current time, and
                    ' gets its size set before the data is copied.
                    Dim entry = New ICSharpCode.SharpZipLib.Zip.ZipEntry(Path.GetFileName(MyDatei))
                    entry.DateTime = Date.Now
                    entry.Size = stream.Length
                    s.PutNextEntry(entry)
                    ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(stream, s, buffer)

                Finally
                    ' Each source stream is closed even when adding it fails, and the outer
                    ' Finally closes the archive.
                    stream.Close()
                End Try

            Next

            s.Finish()

        Finally
            s.Close()
        End Try


        If Komprimieren Then
            ' gzip.exe runs hidden, and the call waits until it finishes.
            Shell("gzip.exe " & Chr(34) & AppData & "Temp\file.zip" & Chr(34), AppWinStyle.Hide, True)
        End If

    End Sub

    'Prüfe auf lokales Liveupdate
    Public Sub PrüfeLokalesLiveUpdate()


        ' A debug folder containing FileLogger.vshost.exe is never updated this way.
        If (File.Exists(Arbeitsverzeichnis & "FileLogger.vshost.exe")) Then

            Exit Sub

        End If

        Dim Updateordner As String = ""
        Dim updatedatum As String = ""

        Dim IstLocalUpdate As Boolean = False
        Dim ErsterInstallDateiname As String = ""
        Dim Erweiterung As String = ".ini.log"

        Try

            If Ini.IniLese("Standard", "UpdateOrdnerLokal", "", ProgrammIni) <> "" Then

                Updateordner = Ini.IniLese("Standard", "UpdateOrdnerLokal", "", ProgrammIni)

                If Directory.Exists(Updateordner) Then

                    'prüfen ob Update vorliegt
                    If FileDateTime(MyStrings.Backslash(Updateordner) & "FileLogger.exe") <> FileDateTime("FileLogger.exe") Then

                        ' Any difference in the last-write time of FileLogger.exe between the
                        ' update folder and the current directory counts as an update, whether the
                        ' copy in the update folder is newer or older.
                        IstLocalUpdate = True

                    End If

                    If IstLocalUpdate Then

                        If MyRuntimes.GetProcess("fls") > 0 Then

                            ' An empty flsdown file in the current directory is written for the
                            ' running fls process, and the loop below waits until that process has
                            ' ended.
                            FileOutput("flsdown", "")
                            'Shutdown FLS

                        End If

                        MyRuntimes.GetProcess("flb", True)
                        MyRuntimes.GetProcess("fli", True)
                        MyRuntimes.GetProcess("fll", True)

                        Meldung.Msg("Es wurden aktualisierte Programmkomponenten gefunden.##Es wird jetzt eine Programmanpassung durchgeführt.")

                        ' Events keep being pumped while waiting, so the window stays responsive;
                        ' the loop has no time limit.
                        Do While MyRuntimes.GetProcess("fls") > 0
                            Doevent()
                        Loop

                        Updateordner = "ordner:" & Ini.IniLese("Standard", "UpdateOrdnerLokal", "", ProgrammIni) & "|aktion:" & Datenbank.DatabaseAktion.LiveUpdateLokal


                        ' dbw.exe receives its arguments as key:value pairs separated by "|". End
                        ' then stops this process at once, without running form closing code.
                        Shell("dbw.exe projekt:FileLogger|ordner:" & Ini.IniLese("Standard", "UpdateOrdnerLokal", "", ProgrammIni) & "|aktion:" & Datenbank.DatabaseAktion.LiveUpdateLokal & "|restart:" & True, AppWinStyle.NormalFocus)

                        End

                    End If


                End If


            End If

        Catch ex As Exception
            ' Errors, such as FileLogger.exe missing from the update folder, are shown to the
            ' user, and the program keeps running.
            Meldung.Fehlermeldung(ex.Message)
        End Try

    End Sub

End Module
