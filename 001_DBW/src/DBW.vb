' Runs one database or update action, chosen by the aktion value of a pipe-separated key:value
' command line, and then usually starts the calling program again. Main parses the arguments into
' module-level fields, which the action routines read as shared state. DataSource, from the
' Database.Datenbank import, holds the database path they work on. Update rebuilds the database
' from a template copy and carries the data over, PrüfeLokalesLiveUpdate copies newer files from a
' folder into the startup folder, and PrüfungDbVersion migrates an outdated thumbnail database.
' PrüfeLokalesLiveUpdate and PrüfungDbVersion end the process with End instead of returning to
' Main.
Imports Database.Datenbank
Imports Dallemex
Module DBW
    Dim ProjektIni As String
    Dim Projektname As String = ""
    Dim ProjektReturn As String = ""
    ''' <summary>
    ''' Cleared only by killprocess:nokill; while True, Main calls GetProcess with the project name
    ''' before any action runs.
    ''' </summary>
    Dim KillProcess As Boolean = True
    Dim CommandOrdner As String
    Dim VersionsCheckTyp As String = ""
    Dim Aktion As Database.Aktion
    Dim Sicherung As String
    Dim StatusMeldung As Boolean = False
    ''' <summary>
    ''' When False, the DBUpdate action ends the process after compacting, so the program named by
    ''' ProjektReturn is not started again.
    ''' </summary>
    Dim Restart As Boolean = False
    Dim ReparaturVersuch As Boolean = False
    ''' <summary>
    ''' Version parts from the command line: Update writes all three into the Admin table, and
    ''' PrüfungDbVersion compares only Major with the stored version.
    ''' </summary>
    Dim Major As Integer = 0
    Dim Minor As Integer = 0
    Dim Build As Integer = 0
    Dim ShopUrl As String
    ''' <summary>
    ''' Template database that is copied to a temporary file when the thumbnail database is
    ''' migrated.
    ''' </summary>
    Dim NeueDb As String = ""
    ''' <summary>
    ''' INI file that receives the database size or path after an action; it comes from projektini
    ''' or is built as the startup folder plus Projektname.ini.
    ''' </summary>
    Dim IniDatei As String = ""

    Sub Main()
        Dim Projekt As Boolean = True
        Dim Kommandozeile() As String = Split(MyRuntimes.HoleKommandozeile, "|")
        ' When DBW.vshost.exe exists in the working directory, the real command line is replaced
        ' by a fixed argument list.
        If IO.File.Exists("DBW.vshost.exe") Then
            Kommandozeile = Split("projekt:DigiFokus|projektini:C:\Users\MaxMuster\AppData\Roaming\DigiFokus\DigiFokus.ini|db:C:\Users\MaxMuster\AppData\Roaming\DigiFokus\DigiFokus.mdb|aktion:1|statusmeldung:True|restart:True", "|")
        End If
        Dim Wert As String = ""
        For Each Variable As String In Kommandozeile
            ' InStr is one-based, so its result is the index just after the colon: for "aktion:1"
            ' it returns 7, Wert becomes "1" and the key is "aktion:". An argument without a colon
            ' gives the key "" and matches no case.
            Wert = Variable.Substring(InStr(Variable, ":"))
            Select Case LCase(Variable.Substring(0, InStr(Variable, ":")))
                Case "projekt:" : Projektname = Wert
                Case "projektreturn:" : ProjektReturn = Wert
                Case "projektini:" : ProjektIni = Wert
                Case "db:" : DataSource = Wert
                Case "dbneu:" : NeueDb = Wert
                Case "versionschecktyp:" : VersionsCheckTyp = Wert
                ' CInt and CBool throw on text they cannot convert, and nothing here catches that
                ' exception.
                Case "aktion:" : Aktion = CInt(Wert)
                Case "statusmeldung:" : StatusMeldung = CBool(Wert)
                Case "major:" : Major = CInt(Wert)
                Case "minor:" : Minor = CInt(Wert)
                Case "build:" : Build = CInt(Wert)
                Case "restart:" : Restart = CBool(Wert)
                Case "ordner:" : CommandOrdner = Wert
                Case "killprocess:" : KillProcess = Not (Wert = "nokill")
                Case "sicherung:" : Sicherung = Wert
            End Select
        Next
        If Projektname = "" Then
            Meldung.Fehlermeldung("Es wurde kein Projektname angegeben. Funktion wird beendet.")
            End
        End If
        ' Without projektreturn, the program started again at the end is the project itself.
        If ProjektReturn = "" Then ProjektReturn = Projektname
        If ProjektIni <> "" Then
            IniDatei = ProjektIni
        Else
            IniDatei = MyStrings.Backslash(Application.StartupPath) & Projektname & ".ini"
        End If
        If KillProcess Then MyRuntimes.GetProcess(Projektname)
        Select Case Aktion
            Case Database.Aktion.Datensicherung_wiederherstellen
                FormShutdown.Label.Text = "Datensicherung vom " & FileDateTime(Sicherung) & " wird wiederhergestellt"
                FormShutdown.Show()
                Application.DoEvents()
                ' FileKopy's Boolean result only selects the message; Projekt is already True, so
                ' the program is started again in both cases.
                If MyIO.FileKopy(Sicherung, DataSource) Then
                    Meldung.Msg("Das Sicherung vom " & FileDateTime(Sicherung) & " wurde wiederhergestellt.")
                    Projekt = True
                Else
                    Meldung.Fehlermeldung("Das Sicherung vom " & FileDateTime(Sicherung) & " konnte nicht wiederhergestellt werden.")
                End If
            Case Database.Aktion.DBUpdate
                ' First case: DataSource is the bare relative name, for example "abcneu.mdb" for
                ' project Abc, compared in lower case, so the copy and the delete work in the
                ' working directory.
                If LCase(DataSource) = LCase(Projektname & "neu.mdb") Then
                    FileCopy(Projektname & "Neu.mdb", Projektname & ".mdb")
                    Try
                        ' A failed delete is ignored, because the new file has already been copied
                        ' over the .mdb.
                        Kill(Projektname & "Neu.mdb")
                    Catch ex As Exception

                    End Try

                    DataSource = Projektname & ".mdb"
                    If Database.Datenbank.DBCompact(DataSource, StatusMeldung, True) Then
                        Ini.IniSchreibe(Projektname, "Datenbankgröße" & IO.Path.GetFileNameWithoutExtension(DataSource), FileLen(DataSource), IniDatei)
                    End If
                ElseIf LCase(IO.Path.GetFileName(DataSource)) = LCase(Projektname & "neu.mdb") Then
                    Try
                        FileCopy(IO.Path.GetDirectoryName(DataSource) & "\" & Projektname & "Neu.mdb", IO.Path.GetDirectoryName(DataSource) & "\" & Projektname & ".mdb")
                    Catch ex As Exception
                        Meldung.Fehlermeldung("Die Datenbank konnte nicht aktualisiert werden." & "####" & ex.Message)
                        ' A failed copy ends the process unless a restart was requested; with
                        ' Restart set, the action is skipped and the program is started again.
                        If Restart = False Then End
                        Exit Select
                    End Try
                    Try
                        Kill(IO.Path.GetDirectoryName(DataSource) & "\" & Projektname & "Neu.mdb")
                    Catch ex As Exception

                    End Try
                    DataSource = IO.Path.GetDirectoryName(DataSource) & "\" & Projektname & ".mdb"
                End If
                ' Compacts whatever DataSource is now set to; on success the file size is stored
                ' under the key Datenbankgröße followed by the file name without its extension.
                If DBCompact(DataSource, StatusMeldung, True) Then
                    Ini.IniSchreibe(Projektname, "Datenbankgröße" & IO.Path.GetFileNameWithoutExtension(DataSource), FileLen(DataSource), IniDatei)
                End If
                If Restart = False Then End
            Case Database.Aktion.DBReparieren
                ' A successful repair records DataSource as Projektdatenbank in the INI file; a
                ' failed one clears that entry.
                If DBRepair(DataSource) Then
                    Ini.IniSchreibe(Projektname, "Projektdatenbank", DataSource, IniDatei)
                Else
                    Ini.IniSchreibe(Projektname, "Projektdatenbank", "", IniDatei)
                End If
            Case Database.Aktion.LokalesLiveUpdate
                Projekt = PrüfeLokalesLiveUpdate()
            Case Database.Aktion.LiveUpdate
                Projekt = Update()
            Case Database.Aktion.VersionsCheck
                ' PrüfungDbVersion always ends with End, so the restart below is never reached for
                ' this action.
                PrüfungDbVersion()
        End Select
        Try
            If Projekt Then
                ' Command passes this program's whole original argument string on to the started
                ' executable; a failed Shell is ignored.
                Shell(ProjektReturn & ".exe " & Command, AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception

        End Try

        End
    End Sub


    ''' <summary>
    ''' Mirrors every file under CommandOrdner, at any depth, into the same relative path under the
    ''' startup folder.
    ''' </summary>
    Function PrüfeLokalesLiveUpdate() As Boolean
        Try
            If IO.Directory.Exists(CommandOrdner) Then
                Dim lFiles As String()
                lFiles = IO.Directory.GetFiles(CommandOrdner, "*.*", IO.SearchOption.AllDirectories)
                Status.Show(Status.StatusAktion.Max, lFiles.Length, "Updates werden installiert")
                Dim Kopieren As Boolean
                Dim BinDatei As String
                Dim ZielOrdner As String
                For Each Datei As String In lFiles
                    Status.Show()
                    Kopieren = False
                    ' Example: CommandOrdner "Upd" and the file "Upd\Bin\a.dll" give the folder
                    ' "Upd\Bin\". Removing "Upd\" leaves "Bin", so ZielOrdner is "Bin\" and
                    ' BinDatei is "Bin\a.dll".
                    ZielOrdner = MyStrings.Backslash(Replace(MyStrings.Backslash(IO.Path.GetDirectoryName(Datei)), MyStrings.Backslash(CommandOrdner), ""))
                    BinDatei = ZielOrdner & IO.Path.GetFileName(Datei)
                    If IO.File.Exists(MyStrings.Backslash(Application.StartupPath) & BinDatei) Then
                        ' A file is copied only when the update file is at least one second newer
                        ' than the installed one, or when no installed file exists.
                        If DateDiff(DateInterval.Second, FileDateTime(MyStrings.Backslash(Application.StartupPath) & BinDatei), FileDateTime(Datei)) > 0 Then
                            Kopieren = True
                        End If
                    Else
                        Kopieren = True
                    End If
                    ' These names are never copied, whatever their dates.
                    If LCase(IO.Path.GetFileName(Datei)) = "firststart.exe" Or LCase(IO.Path.GetFileName(Datei)) = "oscheck.exe" Or LCase(IO.Path.GetExtension(Datei)) = ".lnk" Then
                        Kopieren = False
                    End If
                    If Kopieren Then
                        Try
                            ' The mirrored subfolder is created first, because FileCopy does not
                            ' create missing folders.
                            If ZielOrdner <> "" Then IO.Directory.CreateDirectory(MyStrings.Backslash(Application.StartupPath) & ZielOrdner)
                            FileCopy(Datei, MyStrings.Backslash(Application.StartupPath) & BinDatei)
                        Catch EX As Exception
                            ' A file that cannot be written in place goes to "LiveUpdate Fehler"
                            ' under the same relative path.
                            MyIO.FileKopy(Datei, MyStrings.Backslash(Application.StartupPath) & "LiveUpdate Fehler\" & BinDatei)
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
            Meldung.Fehlermeldung("Fheler beim lokalen LiveUpdate." & "####" & ex.Message)
            PrüfeLokalesLiveUpdate = True
        End Try
        Status.Show(Status.StatusAktion.Schliessen)
        ' Starts luc.exe with the executable to launch and then terminates, so Main's restart step
        ' is never reached by this action.
        Shell("luc.exe " & ProjektReturn & ".exe", AppWinStyle.NormalFocus)
        End
    End Function

    Function Update() As Boolean
        Try
            ' Without a database path nothing is done, and Main does not start the program again.
            If DataSource = "" Then Return False
            Dim Daten As String
            Daten = IO.Path.GetDirectoryName(DataSource) & "\Datenbanken\" & Projektname & ".mdb"
            ' Looks for the template in order: a Datenbanken folder beside DataSource, then one in
            ' the startup folder, then resource.mdb or ressource.mdb beside DataSource, then in
            ' the startup folder.
            If Not IO.File.Exists(Daten) Then Daten = MyStrings.Backslash(Application.StartupPath) & "Datenbanken\" & Projektname & ".mdb"
            If Not IO.File.Exists(Daten) Then Daten = IO.Path.GetDirectoryName(DataSource) & "\resource.mdb"
            If Not IO.File.Exists(Daten) Then Daten = IO.Path.GetDirectoryName(DataSource) & "\ressource.mdb"
            If Not IO.File.Exists(Daten) Then Daten = MyStrings.Backslash(Application.StartupPath) & "resource.mdb"
            If Not IO.File.Exists(Daten) Then Daten = MyStrings.Backslash(Application.StartupPath) & "ressource.mdb"
            ' All work is done on a copy named DataSource.neu, so the live database stays
            ' unchanged until the final FileCopy.
            FileCopy(Daten, DataSource & ".neu")
            Daten = DataSource & ".neu"
            Dim TabellenString As String = ";"
            ' Both table arrays keep an unused empty entry at index 0, which is why the later
            ' loops start at 1.
            Dim TabellenAlle() As String = {""}
            Dim FelderString As String = ";"
            'Quelldatenanken öffnen!
            DBO(Daten)
            'Prüfen, welche Tabellen übernommen werden sollen !
            DSO("SELECT * FROM AdminUpdate WHERE Import=-1 ORDER BY Sort, Tabelle;")
            Do While Ds.Read()
                TabellenString = TabellenString & Ds("Tabelle") & ";"
                ReDim Preserve TabellenAlle(TabellenAlle.Length)
                TabellenAlle(TabellenAlle.Length - 1) = Ds("Tabelle")
                'Felder importieren
                For Each Var As String In HoleTabellenFelder(Daten, Ds("Tabelle"))
                    ' Example: template table Kunden with the fields Name and Ort gives
                    ' ";Kunden.Name;Kunden.Ort;".
                    FelderString = FelderString & Ds("Tabelle") & "." & Var & ";"
                Next
            Loop
            DBO(DataSource)
            DSO("SELECT * FROM AdminUpdate WHERE Import=-1 ORDER BY Sort, Tabelle;")
            Dim TabellenUebernehmen(0) As String
            TabellenUebernehmen(0) = ""
            Do While Ds.Read()
                ' A table is carried over only if it is marked for import in both databases. The
                ' semicolons around each name stop "Kunde" from matching inside ";Kunden;".
                If InStr(TabellenString, ";" & Ds("Tabelle") & ";") > 0 Then
                    ReDim Preserve TabellenUebernehmen(TabellenUebernehmen.Length)
                    TabellenUebernehmen(TabellenUebernehmen.Length - 1) = Ds("Tabelle")
                End If
            Loop

            DBC()

            Status.Show(Status.StatusAktion.Max, TabellenUebernehmen.Length + 1, "Datenübernahme", "Datenbankupdate")
            DBO(Daten)
            Dim Felder As String = ""
            ' Empties every template table, walking backwards through the Sort order used for the
            ' inserts.
            For i = TabellenAlle.Length - 1 To 1 Step -1
                DBE("delete * from " & TabellenAlle(i), True, True)
            Next
            For i = 1 To TabellenUebernehmen.Length - 1
                Status.Show(Status.StatusAktion.Wert, 100, "Übernahme " & TabellenUebernehmen(i), "Status")
                Felder = ""
                MyRuntimes.Trenner(True)
                For Each Var As String In HoleTabellenFelder(DataSource, TabellenUebernehmen(i))
                    ' Only fields that also exist in the template are copied: an old field
                    ' Kunden.Telefon is not in the example string above and is left out.
                    If InStr(FelderString, ";" & TabellenUebernehmen(i) & "." & Var & ";") > 0 Then
                        Felder = Felder & MyRuntimes.Trenner(False, ",") & Var
                    End If
                Next
                ' Jet's [path].table syntax reads from the old database while the open connection
                ' points at the copy.
                DBE("INSERT INTO " & TabellenUebernehmen(i) & " SELECT " & Felder & " FROM [" & DataSource & "]." & TabellenUebernehmen(i), True, True)
            Next
            DBE("update Admin set major=" & Major & ",minor=" & Minor & ",build=" & Build, True, True)
            DBC()
            Status.Close()
            ' The old database is kept in the Datensicherung subfolder with the prefix
            ' alte_Version_ before the copy replaces it.
            MyIO.FileKopy(DataSource, IO.Path.GetDirectoryName(DataSource) & "\Datensicherung\alte_Version_" & IO.Path.GetFileName(DataSource))
            FileCopy(Daten, DataSource)
            Kill(Daten)

            MyRuntimes.GeheZuArbeitsverzeichnis(Application.StartupPath)
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try
        Return True

    End Function

    Sub PrüfungDbVersion()
        If VersionsCheckTyp = "Thumbnail" Then
            If IO.File.Exists(DataSource) Then
                DBO(DataSource)
                DSR("Version")
                ' The thumbnail database is migrated only when its stored version is lower than
                ' the Major argument.
                If Ds("version") < Major Then
                    Dim lTEMP As String = IO.Path.Combine("Temp", "Thumbnails.cft")
                    IO.Directory.CreateDirectory("Temp")
                    FileCopy(NeueDb, lTEMP)
                    ' While DataSource is open, the bracketed path and the IN clause both address
                    ' the temporary file, so rows flow from the current database into the emptied
                    ' copy.
                    DBE("DELETE * FROM [" & lTEMP & "].ordner;", True)
                    DBE("INSERT INTO ordner IN '" & lTEMP & "' SELECT * FROM ordner;")
                    DBE("DELETE * FROM [" & lTEMP & "].thumbnails;", True)
                    DBE("INSERT INTO thumbnails IN '" & lTEMP & "' SELECT * FROM thumbnails;", True)
                    DBC()
                    Try
                        MyIO.FileKill(DataSource)
                        ' The old file is deleted and replaced by the filled copy; any failure
                        ' here shows a message and ends the process.
                        FileCopy(lTEMP, DataSource)
                        MyIO.FileKill(lTEMP)
                    Catch ex As Exception
                        Meldung.Fehlermeldung("Die Datenbank " & DataSource & " konnte nicht aus " & lTEMP & " erstellt werden." & "####" & ex.Message)
                        End
                    End Try
                    DBO(DataSource)
                    ' Makes sure Ordner holds at least one row, inserting one with a null Titel
                    ' when the table is empty.
                    If DSCount("Ordner") = 0 Then
                        DBE("INSERT INTO Ordner ( Titel ) SELECT Null AS Ausdr1;", True, True)
                    End If
                End If
            End If
            DBC()
        End If
        End
    End Sub
End Module
