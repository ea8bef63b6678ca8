Imports System.IO
Imports System.Threading
Imports Dallemex
Imports Database
Imports Xunit

' The helper programs DBW, DBK, LiveUpdate, LUC and ShutDown, each started from the install folder as its caller starts it.
<Collection("Datenbank")>
Public Class HelperProgramsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own folder
    ''' and its own copy of the template database. Nothing one test writes to Db reaches another.
    ''' </summary>
    Private ReadOnly Ordner As String = NeuerOrdner("helfer")
    ''' <summary>
    ''' Every DBW action, DBK and Wert work on this copy, and DBW's side files land beside it: the
    ''' Datensicherung backup and the .neu file checked after the update.
    ''' </summary>
    Private ReadOnly Db As String = Path.Combine(Ordner, "FileLogger.mdb")
    ' DBW restarts "<projektreturn>.exe": LUC in the install folder, which only leaves a trace where it runs.
    Private ReadOnly Luc As String = "projektreturn:" & Path.Combine(InstallOrdner, "luc")

    Public Sub New()
        ' File.Copy throws if the target exists, which cannot happen in a freshly made folder.
        File.Copy(Path.Combine(InstallOrdner, "ressource.mdb"), Db)
        ' Profile 7 'Urlaubsfotos' is a marker row. After an update, repair, restore or
        ' compaction, reading it back proves the data survived.
        Ausfuehren(Db, "INSERT INTO Profile ( profil_id, parent_id, profil, gruppe ) VALUES ( 7, 0, 'Urlaubsfotos', 0 )")
    End Sub

    ' What a test's programs left running (a restarted program, a LUC waiting for DBW) would hold up the next one.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose after each test of an IDisposable test class, so this runs even when
        ' the test's assertions fail.
        BeendeTrayProgramme("")
    End Sub

    ''' <summary>
    ''' Datenbank.DataSource is shared state, so every call points it at its file again before
    ''' opening. The Collection attribute keeps the tests that share it from running in parallel
    ''' with each other.
    ''' </summary>
    Private Shared Sub Ausfuehren(Datei As String, Sql As String)
        Datenbank.DataSource = Datei
        Assert.True(Datenbank.DBO())
        ' The statement itself is the assertion message, so a failing call names its SQL.
        Assert.True(Datenbank.DBE(Sql, False, False), Sql)
        Datenbank.DBC()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query yields no rows. The
    ''' value is assigned to the function name, which makes it the return value.
    ''' </summary>
    Private Shared Function Wert(Datei As String, Sql As String) As Object
        Datenbank.DataSource = Datei
        Assert.True(Datenbank.DBO())
        Assert.True(Datenbank.DSO(Sql, False), Sql)
        ' The value is read before DBC closes the connection, while the reader is still open.
        Wert = If(Datenbank.Ds.Read(), Datenbank.Ds(0), Nothing)
        Datenbank.DBC()
    End Function

    ' Starts a program of the install folder in Arbeitsordner; Fenster names a message window to confirm with Return (xdotool).
    Private Shared Function StarteIn(Arbeitsordner As String, Programm As String, Argumente As String, Optional Fenster As String = Nothing) As Integer
        ' The program runs under mono. Its path is quoted because the install folder may contain
        ' spaces, and the arguments are passed through unchanged.
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(InstallOrdner, Programm) & """ " & Argumente) With {
            .WorkingDirectory = Arbeitsordner, .UseShellExecute = False}
        ' MONO_IOMAP=all lets Mono match file names case-insensitively and accept backslashes.
        ' This is why calls may spell a program dbw.exe or LUC.exe either way.
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using P = Process.Start(Info)
            ' The wait is polled in one-second steps for about a minute. The exit code is returned
            ' as soon as the program ends.
            For i = 1 To 60
                If P.WaitForExit(1000) Then Return P.ExitCode
                ' xdotool's --name takes a regular expression, so a pattern such as
                ' "Achtung|SetupTest - LiveUpdate" matches either window. Each second, Return goes
                ' to every matching window, which confirms message boxes that would otherwise
                ' block the program.
                If Fenster IsNot Nothing Then Process.Start("xdotool", "search --name """ & Fenster & """ windowactivate key Return").WaitForExit(5000)
            Next
            ' After the 60 tries the program is killed, and the TimeoutException names the program
            ' and its arguments.
            P.Kill()
            Throw New TimeoutException(Programm & " " & Argumente)
        End Using
    End Function

    Private Shared Function Protokollzeilen() As String()
        ' An absent log counts as empty. Callers count the lines before a run and look only at
        ' what was added after.
        Return If(File.Exists(Herunterfahren.Protokoll), File.ReadAllLines(Herunterfahren.Protokoll), {})
    End Function

    <Fact>
    Public Sub Update_BautAusVorlageNeuUndUebernimmtDaten()
        ' With major set to 1, the backup can be told apart from the updated database: afterwards
        ' Db carries major 2 and build 5 from the arguments, while the backup keeps 1.
        Ausfuehren(Db, "UPDATE Admin SET major=1")
        ' DBW takes one quoted argument of key:value fields separated by |, and aktion picks the
        ' operation. The Luc field is spliced in with its own projektreturn key.
        StarteIn(InstallOrdner, "dbw.exe", """projekt:FileLogger|" & Luc & "|db:" & Db & "|aktion:0|major:2|minor:1|build:5""")
        Assert.Equal("Urlaubsfotos", Wert(Db, "SELECT profil FROM Profile WHERE profil_id=7"))
        Assert.Equal(2L, CLng(Wert(Db, "SELECT major FROM Admin")))
        Assert.Equal(5L, CLng(Wert(Db, "SELECT build FROM Admin")))
        Assert.Equal(1L, CLng(Wert(Path.Combine(Ordner, "Datensicherung", "alte_Version_FileLogger.mdb"), "SELECT major FROM Admin")))
        Assert.False(File.Exists(Db & ".neu"))
    End Sub

    <Fact>
    Public Sub Komprimieren_UebernimmtNeueDatenbankUndStartetNeu()
        ' Neu differs from Db only in profile 7's name. Reading 'Neu' from Db afterwards shows the
        ' new file replaced the old one and was moved, not copied.
        Dim Neu = Path.Combine(Ordner, "FileLoggerNeu.mdb")
        File.Copy(Db, Neu)
        Ausfuehren(Neu, "UPDATE Profile SET profil='Neu' WHERE profil_id=7")
        Directory.CreateDirectory(Path.Combine(Ordner, "LiveUpdate Fehler"))
        File.WriteAllText(Path.Combine(Ordner, "LiveUpdate Fehler", "neustart.txt"), "")
        Dim Ini = Path.Combine(Ordner, "FileLogger.ini")
        StarteIn(Ordner, "dbw.exe", """projekt:FileLogger|" & Luc & "|projektini:" & Ini & "|db:" & Neu & "|aktion:1|statusmeldung:False|restart:True""")
        Assert.False(File.Exists(Neu))
        Assert.Equal("Neu", Wert(Db, "SELECT profil FROM Profile WHERE profil_id=7"))
        ' The size is compared as text because the ini stores the file length of the database
        ' after the replacement.
        Assert.Equal(CStr(FileLen(Db)), Dallemex.Ini.IniLese("FileLogger", "DatenbankgrößeFileLogger", "", Ini))
        ' The restart started LUC in DBW's folder, which moved the staged file there.
        Assert.True(Warte(Function() File.Exists(Path.Combine(Ordner, "neustart.txt"))))
    End Sub

    <Fact>
    Public Sub OhneRestart_StartetNichtsNeu()
        ' The same staged file as in the compaction test, but restart:True is absent, so LUC must
        ' never run and the file must stay staged.
        Directory.CreateDirectory(Path.Combine(Ordner, "LiveUpdate Fehler"))
        File.WriteAllText(Path.Combine(Ordner, "LiveUpdate Fehler", "neustart.txt"), "")
        StarteIn(Ordner, "dbw.exe", """projekt:FileLogger|" & Luc & "|projektini:" & Path.Combine(Ordner, "x.ini") & "|db:" & Db & "|aktion:1""")
        ' DBW has ended: no LUC runs or ran.
        Assert.Empty(Laufende("luc"))
        Assert.False(File.Exists(Path.Combine(Ordner, "neustart.txt")))
    End Sub

    <Fact>
    Public Sub Reparieren_TraegtDatenbankInIniEin()
        Dim Ini = Path.Combine(Ordner, "FileLogger.ini")
        ' Repair ends with a message box titled "dbw  Info" (two spaces), confirmed by Return.
        ' Only then does DBW exit with 0.
        Assert.Equal(0, StarteIn(Ordner, "dbw.exe", """projekt:FileLogger|" & Luc & "|projektini:" & Ini & "|db:" & Db & "|aktion:2""", "^dbw  Info$"))
        Assert.Equal(Db, Dallemex.Ini.IniLese("FileLogger", "Projektdatenbank", "", Ini))
        Assert.Equal("Urlaubsfotos", Wert(Db, "SELECT profil FROM Profile WHERE profil_id=7"))
    End Sub

    <Fact>
    Public Sub LokalesLiveUpdate_KopiertNeuereDateienOhneAusnahmen()
        Dim Quelle = NeuerOrdner("lokal")
        ' A random name keeps the copied help file from colliding with a real one and lets the
        ' Finally remove exactly it.
        Dim Name = "probe_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt"
        Directory.CreateDirectory(Path.Combine(Quelle, "Hilfe"))
        File.WriteAllText(Path.Combine(Quelle, "Hilfe", Name), "neu")
        ' The empty oscheck.exe is newer than anything in the install folder, yet must not be
        ' copied there.
        File.WriteAllText(Path.Combine(Quelle, "oscheck.exe"), "")
        Dim Ziel = Path.Combine(InstallOrdner, "Hilfe", Name)
        Try
            StarteIn(InstallOrdner, "dbw.exe", """projekt:FileLogger|" & Luc & "|ordner:" & Quelle & "|aktion:3|restart:True""")
            Assert.Equal("neu", File.ReadAllText(Ziel))
            Assert.False(File.Exists(Path.Combine(InstallOrdner, "oscheck.exe")))
        Finally
            ' File.Delete does nothing when the file is missing, so cleanup also works when the
            ' copy failed.
            File.Delete(Ziel)
        End Try
    End Sub

    <Fact>
    Public Sub VersionsPruefung_TraegtOrdnerUndThumbnailsInNeueVersionUm()
        ' A Thumbnail database of version 1 and the new one of version 2 (ordner with one column more, one template row).
        Dim Alt = Path.Combine(Ordner, "Thumbnails.cft"), Neu = Path.Combine(Ordner, "ThumbnailsNeu.cft")
        ' Both files start empty and receive the same Version and thumbnails tables. Only their
        ' version number differs: 1 for Alt, 2 for Neu.
        For Each D In {Alt, Neu}
            File.WriteAllBytes(D, {})
            Ausfuehren(D, "CREATE TABLE Version ( version INTEGER )")
            Ausfuehren(D, "CREATE TABLE thumbnails ( datei TEXT )")
            Ausfuehren(D, "INSERT INTO Version ( version ) VALUES ( " & If(D = Alt, 1, 2) & " )")
        Next
        ' Alt's ordner lacks Neu's Pfad column. Neu's 'Vorlage' row shows whether the template's
        ' data leaks into the converted file.
        Ausfuehren(Alt, "CREATE TABLE ordner ( Titel TEXT )")
        Ausfuehren(Alt, "INSERT INTO ordner ( Titel ) VALUES ( 'Urlaub' )")
        Ausfuehren(Alt, "INSERT INTO thumbnails ( datei ) VALUES ( 'a.jpg' )")
        Ausfuehren(Neu, "CREATE TABLE ordner ( Titel TEXT, Pfad TEXT )")
        Ausfuehren(Neu, "INSERT INTO ordner ( Titel ) VALUES ( 'Vorlage' )")
        ' DBW.vb:289-297: the Version reader stays open while the statements write into Temp\Thumbnails.cft.
        StarteIn(Ordner, "dbw.exe", """projekt:Thumbnail|db:" & Alt & "|dbneu:" & Neu & "|versionschecktyp:Thumbnail|aktion:4|major:2""")
        ' Alt now has Neu's version and structure. Its own row stays with Pfad NULL and is the
        ' only row, the template row is dropped, thumbnails keep their data and the temporary copy
        ' is gone.
        Assert.Equal(2L, CLng(Wert(Alt, "SELECT version FROM Version")))
        Assert.Equal("Urlaub", Wert(Alt, "SELECT Titel FROM ordner WHERE Pfad IS NULL"))
        Assert.Equal(1L, CLng(Wert(Alt, "SELECT count(*) FROM ordner")))
        Assert.Equal("a.jpg", Wert(Alt, "SELECT datei FROM thumbnails"))
        Assert.False(File.Exists(Path.Combine(Ordner, "Temp", "Thumbnails.cft")))
    End Sub

    <Fact>
    Public Sub Wiederherstellen_KopiertSicherungZurueck()
        Dim Sicherung = Path.Combine(Ordner, "Sicherung.mdb")
        ' The backup is taken before profile 7 is deleted. Its reappearance after aktion:5 proves
        ' the backup was copied back.
        File.Copy(Db, Sicherung)
        Ausfuehren(Db, "DELETE * FROM Profile WHERE profil_id=7")
        StarteIn(Ordner, "dbw.exe", """projekt:FileLogger|" & Luc & "|db:" & Db & "|aktion:5|sicherung:" & Sicherung & """", "^dbw  Info$")
        Assert.Equal("Urlaubsfotos", Wert(Db, "SELECT profil FROM Profile WHERE profil_id=7"))
    End Sub

    <Fact>
    Public Sub DBK_KomprimiertDieProjektdatenbank()
        Ausfuehren(Db, "CREATE TABLE Ballast ( x TEXT )")
        ' 200 rows of 5000 characters each (1,000,000 characters), then all deleted. The file
        ' keeps that space until compaction, so a compacted file should be well under half its
        ' size.
        For i = 1 To 200
            Ausfuehren(Db, "INSERT INTO Ballast ( x ) VALUES ( '" & New String("x"c, 5000) & "' )")
        Next
        Ausfuehren(Db, "DELETE * FROM Ballast")
        Dim Vorher = FileLen(Db)
        StarteIn(InstallOrdner, "dbk.exe", Db)
        ' The message shows both sizes when the file did not shrink enough.
        Assert.True(FileLen(Db) < Vorher / 2, FileLen(Db) & " < " & Vorher)
        Assert.Equal("Urlaubsfotos", Wert(Db, "SELECT profil FROM Profile WHERE profil_id=7"))
    End Sub

    <Fact>
    Public Sub LiveUpdate_LaedtNurNeuereKomponentenUndMerktFrequenz()
        Dim Server = NeuerOrdner("updateserver")
        Dim Name = "LU_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt"
        File.WriteAllText(Path.Combine(Server, Name), "neu")
        File.WriteAllText(Path.Combine(Server, "aktuell.txt"), "alt")
        ' FileLogger.exe (compared under that name) carries 3.0.0.0: the first component (2.0.0) is older, the second (no
        ' file yet) is new.
        File.WriteAllText(Path.Combine(Server, "update.lst"),
            "' Testliste" & vbLf &
            "/komponente:Aktuell /kategorie:alle /version:2.0.0 /vergleich:FileLogger.exe /url:http://127.0.0.1:8095/aktuell.txt /ziel:" & vbLf &
            "/komponente:Probe /kategorie:alle /version:1.0.0 /vergleich:" & Name & " /url:http://127.0.0.1:8095/" & Name & " /ziel:" & vbLf)
        ' A random project name keeps this run's LiveUpdate setting apart from others. Frequenz is
        ' set to 7 beforehand to show the run leaves it unchanged, and the setting is removed in
        ' the Finally.
        Dim Projekt = "Test" & Guid.NewGuid().ToString("N").Substring(0, 6)
        SaveSetting("DallemexLiveUpdate", Projekt, "Frequenz", "7")
        ' The arguments start Python's http.server on loopback port 8095, serving the list and
        ' both components from Server.
        Dim Http = StarteServer("-m http.server 8095 --bind 127.0.0.1 --directory " & Server, 8095, New Text.StringBuilder)
        Try
            ' Return presses the Download button, the dialog's AcceptButton.
            StarteIn(InstallOrdner, "liveupdate.exe", "/projekt:" & Projekt & " /kategorie:alle /programm:luc.exe /url:http://127.0.0.1:8095/update.lst", Projekt & " - LiveUpdate")
            ' Only the component without a local file is fetched. aktuell.txt stays absent because
            ' FileLogger.exe's version is not older, and no Updates folder is left behind.
            Assert.Equal("neu", File.ReadAllText(Path.Combine(InstallOrdner, Name)))
            Assert.False(File.Exists(Path.Combine(InstallOrdner, "aktuell.txt")))
            Assert.False(Directory.Exists(Path.Combine(InstallOrdner, "Updates")))
            Assert.Equal("7", GetSetting("DallemexLiveUpdate", Projekt, "Frequenz"))
        Finally
            ' The server is stopped and the downloads are removed even when an assertion fails, so
            ' the install folder looks as before for the next test.
            Http.Kill()
            File.Delete(Path.Combine(InstallOrdner, Name))
            File.Delete(Path.Combine(InstallOrdner, "aktuell.txt"))
            DeleteSetting("DallemexLiveUpdate", Projekt)
        End Try
    End Sub

    <Fact>
    Public Sub LiveUpdate_LaedtNeuesSetupUndFuehrtEsAus()
        ' The "setup" is LUC.exe: run in LiveUpdate's folder, it moves the staged marker there.
        Dim Server = NeuerOrdner("setupserver")
        ' A random target name keeps the downloaded setup folder and its marker file unique to
        ' this run.
        Dim Ziel = "setup_" & Guid.NewGuid().ToString("N").Substring(0, 6)
        File.Copy(Path.Combine(InstallOrdner, "LUC.exe"), Path.Combine(Server, "setup.exe"))
        File.WriteAllText(Path.Combine(Server, "update.lst"),
            "/komponente:Setup /kategorie:setup /version:9.0.0 /vergleich:dbw.exe /url:http://127.0.0.1:8096/setup.exe /ziel:" & Ziel & vbLf)
        ' The marker is staged under the target's name. It appears in the install folder only if
        ' the downloaded setup (LUC) actually ran there.
        Directory.CreateDirectory(Path.Combine(InstallOrdner, "LiveUpdate Fehler"))
        File.WriteAllText(Path.Combine(InstallOrdner, "LiveUpdate Fehler", Ziel & ".txt"), "")
        Dim Http = StarteServer("-m http.server 8096 --bind 127.0.0.1 --directory " & Server, 8096, New Text.StringBuilder)
        Try
            ' Return confirms the "Achtung" message, then presses Download.
            StarteIn(InstallOrdner, "liveupdate.exe", "/projekt:SetupTest /kategorie:alle /programm:FileLogger.exe /url:http://127.0.0.1:8096/update.lst", "Achtung|SetupTest - LiveUpdate")
            ' The setup is saved in a folder named by /ziel inside the install folder.
            Assert.True(File.Exists(Path.Combine(InstallOrdner, Ziel, "setup.exe")))
            Assert.True(Warte(Function() File.Exists(Path.Combine(InstallOrdner, Ziel & ".txt"))))
        Finally
            Http.Kill()
            Directory.Delete(Path.Combine(InstallOrdner, Ziel), True)
            File.Delete(Path.Combine(InstallOrdner, Ziel & ".txt"))
        End Try
    End Sub

    <Fact>
    Public Sub LUC_VerschiebtBereitgelegteDateienUndStartetProgramm()
        Directory.CreateDirectory(Path.Combine(Ordner, "LiveUpdate Fehler", "Hilfe"))
        ' LUC started in Ordner moves Hilfe/a.txt out of the staging folder into Ordner/Hilfe and
        ' then removes the staging folder.
        File.WriteAllText(Path.Combine(Ordner, "LiveUpdate Fehler", "Hilfe", "a.txt"), "neu")
        ' The program to start: LUC itself, which ends at once without a staging folder.
        StarteIn(Ordner, "luc.exe", Path.Combine(InstallOrdner, "luc.exe"))
        Assert.Equal("neu", File.ReadAllText(Path.Combine(Ordner, "Hilfe", "a.txt")))
        Assert.False(Directory.Exists(Path.Combine(Ordner, "LiveUpdate Fehler")))
    End Sub

    <Fact>
    Public Sub LUC_KillLoeschtDieDatei()
        File.WriteAllText(Path.Combine(Ordner, "flsdown"), "")
        ' The file name is resolved against LUC's working folder, Ordner.
        StarteIn(Ordner, "luc.exe", """kill|flsdown""")
        Assert.False(File.Exists(Path.Combine(Ordner, "flsdown")))
        ' A file that can't be deleted (on a read-only mount): LUC says so ("Fehler", OK), ends and starts nothing.
        Dim Gesperrt = Path.Combine(Ordner, "gesperrt")
        Directory.CreateDirectory(Gesperrt)
        File.WriteAllText(Path.Combine(Gesperrt, "flsdown"), "")
        ' Binding the folder onto itself and remounting it read-only makes deleting inside it
        ' fail. Both mount calls need root, and exit code 0 is their success check.
        Assert.Equal(0, Befehl("mount", "--bind """ & Gesperrt & """ """ & Gesperrt & """"))
        Try
            Assert.Equal(0, Befehl("mount", "-o remount,bind,ro """ & Gesperrt & """"))
            ' LUC reports the failed delete in a window titled "Fehler", which is confirmed by
            ' Return so the call can end.
            StarteIn(Ordner, "luc.exe", """kill|gesperrt/flsdown""", "^Fehler$")
            Assert.True(File.Exists(Path.Combine(Gesperrt, "flsdown")))
        Finally
            ' Unmounting in the Finally makes the folder writable again, even when an assertion
            ' fails.
            Befehl("umount", """" & Gesperrt & """")
        End Try
    End Sub

    <Fact>
    Public Sub ShutDown_ZaehltHerunterUndMeldetDemStandIn()
        ' Counting lines beforehand lets Skip(Vorher).Single() demand exactly one new log line
        ' from the run.
        Dim Vorher = Protokollzeilen().Length
        ' energiesparen suspends and ends; abmelden asks WMI to log off and waits there.
        StarteIn(InstallOrdner, "Shutdown.exe", "energiesparen:2")
        Assert.Contains("Shutdown.exe SetSuspendState Suspend erzwungen", Protokollzeilen().Skip(Vorher).Single())
        Assert.True(File.Exists(Path.Combine(InstallOrdner, "Energiesparen.scr")))
        ' Logging off does not end the program, so it is started directly instead of through
        ' StarteIn, which would throw after about a minute. The process is killed as soon as a
        ' second new line appears.
        Dim Info As New ProcessStartInfo("mono", Path.Combine(InstallOrdner, "Shutdown.exe") & " abmelden:2") With {.WorkingDirectory = InstallOrdner, .UseShellExecute = False}
        Using P = Process.Start(Info)
            Dim Gemeldet = Warte(Function() Protokollzeilen().Length > Vorher + 1)
            P.Kill()
            Assert.True(Gemeldet)
        End Using
        ' Index Vorher + 1 is the second new line; the first came from the suspend run.
        Assert.Contains("Win32Shutdown 4 Abmelden erzwungen", Protokollzeilen()(Vorher + 1))
    End Sub

    ' Info... starts FLI.exe in the program folder: FileLogger's about box with the licence state and the
    ' version of each component beside it; OK ends it.
    <Fact>
    Public Sub Info_ZeigtLizenzUndKomponenten()
        Using P = StarteProgramm("FLI.exe", "")
            Try
                ' The title is a regular expression, so the dots of the version are escaped.
                Assert.True(Warte(Function() Xdotool("search --name ""^FileLogger - Version 3\.0\.0\.0""") <> "", 60))
                Assert.True(Warte(Function() Xdotool("search --name ""FLS - Version """) <> ""))
                Assert.True(Warte(Function() Xdotool("search --name ""^nicht registrierte Demoversion$""") <> ""))
                ' Return presses the dialog's OK, after which FLI.exe must end within 15 seconds.
                Xdotool("key Return")
                Assert.True(P.WaitForExit(15000))
            Finally
                If Not P.HasExited Then P.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShutDown_KontextmenueWaehltNeustart()
        Dim Vorher = Protokollzeilen().Length
        ' The form runs inside the test process. Reflection calls its private click handler with
        ' the _CMNeustart item as sender, just as a menu click would.
        Using F As New ShutDown.ShutDown
            Dim Menue = GetType(ShutDown.ShutDown).GetField("_CMNeustart", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)
            GetType(ShutDown.ShutDown).GetMethod("ContextMenue_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {Menue, EventArgs.Empty})
            ' ShutdownNow then carries out the chosen restart, and mode 6 appears in the log.
            F.ShutdownNow()
        End Using
        Assert.Contains("Win32Shutdown 6 Neustarten erzwungen", Protokollzeilen().Skip(Vorher).Single())
    End Sub

    <Fact>
    Public Sub Einstellungen_SchreibenWochentagUndProzesse()
        ' ProgrammIniDatei is shared. It is pointed at the test's own ini and restored in the
        ' Finally so that other code reads its usual file again.
        Dim Alt = Dallemex.Ini.ProgrammIniDatei
        Dallemex.Ini.ProgrammIniDatei = Path.Combine(Ordner, "ShutDown.ini")
        Try
            Using F As New ShutDown.Einstellungen
                F.Show()
                ' Controls.Find searches nested controls, and (0) takes the first match.
                Dim Tage = DirectCast(F.Controls.Find("Wochentage", True)(0), CheckedListBox)
                Assert.Equal(7, Tage.Items.Count)
                ' Format with "ddd" gives the current culture's short day name, which must match
                ' an item text. Otherwise IndexOf returns -1 and SetItemChecked throws.
                Tage.SetItemChecked(Tage.Items.IndexOf(Format(Now(), "ddd")), True)
                F.Controls.Find("Prozesse", True)(0).Text = "backup;rsync"
                ' Clicking OK is what writes the day and the process list to the ini.
                DirectCast(F.Controls.Find("OK_Button", True)(0), Button).PerformClick()
            End Using
            ' ShutDown.vb:115 and 302 read the day this way.
            Assert.True(CBool(Dallemex.Ini.IniLese("Ausschalten", Format(Now(), "ddd"), False)))
            Assert.Equal("backup;rsync", Dallemex.Ini.IniLese("ShutDown", "Prozesse"))
            ' The day's key turns sleep into shutdown only for mode 99, after the settings as at the start: mode 98 stays.
            Dim Modul = GetType(ShutDown.ShutDown).Assembly.GetType("ShutDown.Standard")
            ' Both mode fields are set to 98, so the reopened settings start with mode 98, not 99.
            Modul.GetField("ShutDownAktion").SetValue(Nothing, 98L)
            Modul.GetField("ShutDownAktionBeiStart").SetValue(Nothing, 98L)
            ' Setting DialogResult on a form shown modally closes it. Every 200 ms the timer
            ' cancels any open settings dialog so the invoked handler can return.
            Dim Schliesser As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler Schliesser.Tick, Sub()
                                            For Each D In System.Windows.Forms.Application.OpenForms.OfType(Of ShutDown.Einstellungen).ToArray
                                                D.DialogResult = System.Windows.Forms.DialogResult.Cancel
                                            Next
                                        End Sub
            Using S As New ShutDown.ShutDown
                Schliesser.Start()
                GetType(ShutDown.ShutDown).GetMethod("LabelEinstellungen_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(S, {Nothing, EventArgs.Empty})
                Schliesser.Stop()
            End Using
            ' Cancelling the settings leaves mode 98 as it was.
            Assert.Equal(98L, CLng(Modul.GetField("ShutDownAktion").GetValue(Nothing)))
        Finally
            Dallemex.Ini.ProgrammIniDatei = Alt
        End Try
    End Sub
    <Fact>
    Public Sub Schlafen_WartetSolangeEinGelisteterProzessLaeuft()
        ' ShutDown reads its INI and the stand-in writes its record below HOME: a HOME of this test's own.
        Dim Heim = NeuerOrdner("heim")
        ' The log sits under the redirected HOME, so its absence after the first run is proof that
        ' no suspend happened.
        Dim Protokoll = Path.Combine(Heim, ".local", "share", "FileLogger", "shutdown-standin.log")
        Directory.CreateDirectory(Path.Combine(Heim, ".config", "ShutDown"))
        ' With "sleep" listed, the sleep 30 blocker keeps ShutDown waiting. Not ending within 6
        ' seconds, and no log, show it held back.
        File.WriteAllText(Path.Combine(Heim, ".config", "ShutDown", "ShutDown.ini"), "[ShutDown]" & vbLf & "Prozesse=sleep" & vbLf)
        Dim Info As New ProcessStartInfo("mono", Path.Combine(InstallOrdner, "Shutdown.exe") & " schlafen:2") With {.WorkingDirectory = InstallOrdner, .UseShellExecute = False}
        Info.EnvironmentVariables("HOME") = Heim
        Using Blocker = Process.Start("sleep", "30"), P = Process.Start(Info)
            Dim Geendet = P.WaitForExit(6000)
            ' ShutDown is killed before the blocker so it cannot act in between.
            If Not Geendet Then P.Kill()
            Blocker.Kill()
            Assert.False(Geendet)
        End Using
        Assert.False(File.Exists(Protokoll))
        ' With an empty process list, nothing holds ShutDown back: it suspends, logs the suspend
        ' and ends within 15 seconds.
        File.WriteAllText(Path.Combine(Heim, ".config", "ShutDown", "ShutDown.ini"), "[ShutDown]" & vbLf & "Prozesse=" & vbLf)
        Using P = Process.Start(Info)
            Assert.True(P.WaitForExit(15000))
        End Using
        Assert.Contains("SetSuspendState Suspend erzwungen", File.ReadAllText(Protokoll))
    End Sub
End Class
