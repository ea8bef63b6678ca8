Imports System.IO
Imports Database
Imports Xunit

' FileLogger (006) compares and synchronises two folders in an unattended run, as FLS and shortcut files start it:
' FileLogger.exe /db:<mdb> /profil:<id> /autostart ... on folders and a project database each test makes.
<Collection("Datenbank")>
Public Class SyncTests
    Implements IDisposable

    Const SmtpPort As Integer = 2598

    Private ReadOnly Ordner As String = NeuerOrdner("sync")
    Private ReadOnly Db As String = Path.Combine(Ordner, "Projekt.mdb")
    Private ReadOnly Links As String = Path.Combine(Ordner, "Quelle mit Ä")
    Private ReadOnly Rechts As String = Path.Combine(Ordner, "Ziel")
    Private ReadOnly Home As String = Path.Combine(Ordner, "home")

    Public Sub New()
        Projekt(Db, Links, Rechts)
    End Sub

    ' A project database from the template with a two-way profile (2) and a mirror profile (3) from Links to Rechts.
    Friend Shared Sub Projekt(Db As String, Links As String, Rechts As String)
        Directory.CreateDirectory(Path.Combine(Links, "Unter ordner"))
        Directory.CreateDirectory(Rechts)
        File.Copy(Path.Combine(InstallOrdner, "ressource.mdb"), Db)
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        For Each Profil In {"2, 'P2', '1.2', 1", "3, 'P3', '1.3', 2"}
            Assert.True(Datenbank.DBE("INSERT INTO profile (profil_id, profil, profil_path, synchrontyp, parent_id, quellordner, zielordner, rekursiv) " &
                                      "SELECT " & Profil & ", 1, '" & Links & "', '" & Rechts & "', -1", False, False))
        Next
        Datenbank.DBC()
    End Sub

    ' A FileLogger start also starts the tray program where none runs.
    Public Sub Dispose() Implements IDisposable.Dispose
        BeendeTrayProgramme()
    End Sub

    Private Sub Schreibe(Datei As String, Text As String, Optional Minuten As Integer = 0)
        File.WriteAllText(Datei, Text)
        File.SetLastWriteTime(Datei, Now.AddMinutes(Minuten))
    End Sub

    ' The program started as its users start it, with a HOME of the test's own (ini, logs, Mono registry).
    Private Function Programm(Argumente As String) As Process
        Directory.CreateDirectory(Path.Combine(Home, ".config", "FileLogger"))
        Return StarteProgramm("FileLogger.exe", "/db:" & Db & Argumente, Home)
    End Function

    Private Function Lauf(Profil As Integer, Optional Weitere As String = "") As Integer
        Using P = Programm(" /profil:" & Profil & " /autostart" & Weitere)
            If Not P.WaitForExit(90000) Then
                P.Kill()
                Throw New TimeoutException("FileLogger.exe /profil:" & Profil & " /autostart" & Weitere)
            End If
            Return P.ExitCode
        End Using
    End Function

    ' The first run copies the new files both ways; in the second each status is done as the SQL decides it:
    ' changed left -> right, changed right -> left, deleted left -> deleted right, deleted right -> deleted left.
    <Fact>
    Public Sub ZweiWegeSynchronisation()
        Schreibe(Path.Combine(Links, "geändert links.txt"), "1")
        Schreibe(Path.Combine(Links, "Unter ordner", "gelöscht links.txt"), "1")
        Schreibe(Path.Combine(Rechts, "geändert rechts.txt"), "1")
        Schreibe(Path.Combine(Rechts, "gelöscht rechts.txt"), "1")
        Assert.Equal(0, Lauf(2))
        Assert.Equal("1", File.ReadAllText(Path.Combine(Rechts, "Unter ordner", "gelöscht links.txt")))
        Assert.Equal("1", File.ReadAllText(Path.Combine(Links, "gelöscht rechts.txt")))

        Schreibe(Path.Combine(Links, "geändert links.txt"), "links neu", 2)
        Schreibe(Path.Combine(Rechts, "geändert rechts.txt"), "rechts neu", 2)
        File.Delete(Path.Combine(Links, "Unter ordner", "gelöscht links.txt"))
        File.Delete(Path.Combine(Rechts, "gelöscht rechts.txt"))
        Assert.Equal(0, Lauf(2))
        Assert.Equal("links neu", File.ReadAllText(Path.Combine(Rechts, "geändert links.txt")))
        Assert.Equal("rechts neu", File.ReadAllText(Path.Combine(Links, "geändert rechts.txt")))
        Assert.False(File.Exists(Path.Combine(Rechts, "Unter ordner", "gelöscht links.txt")))
        Assert.False(File.Exists(Path.Combine(Links, "gelöscht rechts.txt")))
        Datenbank.DataSource = Db
        Assert.Equal(2L, Datenbank.DSCount("Dateien"))
        Datenbank.DBC()
        ' The reading's own CSV files go when its window closes.
        Assert.Empty(Directory.GetFiles(Path.Combine(Home, ".config", "FileLogger"), "*Dateien.csv", SearchOption.AllDirectories))
    End Sub

    ' In the window: started with /profil: the program compares and lists; "alle Dateien > alle Quellen
    ' wiederherstellen" decides for every file; F10 then copies as decided (the changed source is taken back from
    ' the target, the new source still goes over) and the program ends.
    <Fact>
    Public Sub EntscheidungImFenster()
        Schreibe(Path.Combine(Rechts, "gleich.txt"), "alt")
        Schreibe(Path.Combine(Links, "gleich.txt"), "neu", 2)
        Schreibe(Path.Combine(Links, "Unter ordner", "neu ü.txt"), "neu")
        Directory.CreateDirectory(Path.Combine(Home, ".config", "FileLogger"))
        ' The update check at the end asks this machine (nothing listens there).
        File.WriteAllText(Path.Combine(Home, ".config", "FileLogger", "FileLogger.ini"), "[Standard]" & vbLf & "UpdateUrl=http://127.0.0.1:2597/update.lst" & vbLf)
        Using P = Programm(" /profil:2")
            Try
                ' The main window shows once its Load has compared.
                Dim Fenster = SucheFenster("FileLogger - Projekt")
                WarteAufTrayProgramm()
                Menü(Fenster, "key alt+k", "key a", "key q")
                Xdotool("windowactivate --sync " & Fenster & " key F10")
                ' The messages that follow ("Alle Dateien sind auf aktuellem Stand", the update check's first question)
                ' are answered with Return until the program ends.
                For Versuch = 1 To 15
                    If P.WaitForExit(2000) Then Exit For
                    Xdotool("key Return")
                Next
                Assert.True(P.WaitForExit(30000))
            Finally
                If Not P.HasExited Then P.Kill()
            End Try
        End Using
        Assert.Equal("alt", File.ReadAllText(Path.Combine(Links, "gleich.txt")))
        Assert.Equal("neu", File.ReadAllText(Path.Combine(Rechts, "Unter ordner", "neu ü.txt")))
    End Sub

    ' The mirror copies new and changed sources and deletes what the target holds beyond the source.
    <Fact>
    Public Sub Spiegelung()
        Schreibe(Path.Combine(Links, "Unter ordner", "neu.txt"), "neu")
        Schreibe(Path.Combine(Links, "geändert.txt"), "links", 2)
        Schreibe(Path.Combine(Rechts, "geändert.txt"), "alt")
        Schreibe(Path.Combine(Rechts, "nur im Ziel.txt"), "weg")
        Assert.Equal(0, Lauf(3))
        Assert.Equal("neu", File.ReadAllText(Path.Combine(Rechts, "Unter ordner", "neu.txt")))
        Assert.Equal("links", File.ReadAllText(Path.Combine(Rechts, "geändert.txt")))
        Assert.False(File.Exists(Path.Combine(Rechts, "nur im Ziel.txt")))
        ' With a lock file asked for, a source that is missing now is skipped (no lock file made for it) and the run ends.
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBE("UPDATE profile SET LockDatei = -1, LockDateiName = 'lock.txt', quellordner = '" & Links & " fehlt' WHERE profil_id = 3", False, False))
        Datenbank.DBC()
        Assert.Equal(0, Lauf(3))
        Assert.False(Directory.Exists(Links & " fehlt"))
    End Sub

    ' /directcopy: the mirror copies straight from the source's listing and deletes what the target holds beyond it.
    ' A file that can't be written (its older copy in the target on a read-only mount, the first one listed) is
    ' skipped alone.
    <Fact>
    Public Sub SpiegelungDirectCopy()
        Schreibe(Path.Combine(Links, "Unter ordner", "neu.txt"), "neu")
        Schreibe(Path.Combine(Rechts, "nur im Ziel.txt"), "weg")
        For Each Name In {"a.txt", "b.txt", "c.txt"}
            Schreibe(Path.Combine(Links, Name), Name)
            Schreibe(Path.Combine(Rechts, Name), "alt", -5)
        Next
        Dim Gesperrt = Path.Combine(Rechts, Path.GetFileName(Directory.GetFiles(Links).First()))
        Try
            Sperre(Gesperrt)
            Assert.Equal(0, Lauf(3, " /directcopy"))
        Finally
            Aushängen()
        End Try
        Assert.Equal("neu", File.ReadAllText(Path.Combine(Rechts, "Unter ordner", "neu.txt")))
        Assert.False(File.Exists(Path.Combine(Rechts, "nur im Ziel.txt")))
        For Each Name In {"a.txt", "b.txt", "c.txt"}
            Assert.Equal(If(Path.Combine(Rechts, Name) = Gesperrt, "alt", Name), File.ReadAllText(Path.Combine(Rechts, Name)))
        Next
    End Sub

    ' /shutdown: after the run Shutdown.exe counts down and asks for standby, which the stand-in only records.
    <Fact>
    Public Sub UnbeaufsichtigterLaufMitShutdown()
        Schreibe(Path.Combine(Links, "a.txt"), "a")
        Assert.Equal(0, Lauf(3, " /shutdown:5"))
        Assert.Equal("a", File.ReadAllText(Path.Combine(Rechts, "a.txt")))
        Dim Protokoll = Path.Combine(Home, ".local", "share", "FileLogger", "shutdown-standin.log")
        Dim Ende = Now.AddSeconds(40)
        While Not File.Exists(Protokoll) AndAlso Now < Ende
            Threading.Thread.Sleep(200)
        End While
        Assert.Contains("Shutdown.exe SetSuspendState Suspend", File.ReadAllText(Protokoll))
    End Sub

    ' A mirror with generations writes each run into the next generation folder beside the target
    ' (Linux paths have no drive letter: "<target>Gen <n>") and lists it for the restore menu. A profile whose path
    ' only begins with the same text (1.30 beside 1.3) keeps its target.
    <Fact>
    Public Sub SpiegelungMitGenerationen()
        Dim Anderes = Path.Combine(Ordner, "Anderes Ziel")
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBE("INSERT INTO profile (profil_id, profil, profil_path, synchrontyp, parent_id, quellordner, zielordner, rekursiv) " &
                                  "SELECT 4, 'P4', '1.30', 2, 1, '" & Links & "', '" & Anderes & "', -1", False, False))
        Datenbank.DBC()
        For Each Fassung In {"v1", "v2"}
            Schreibe(Path.Combine(Links, "a.txt"), Fassung, If(Fassung = "v2", 2, 0))
            Assert.Equal(0, Lauf(3, " /generation:3 /generationsuffix:Gen"))
        Next
        Assert.Equal("v1", File.ReadAllText(Path.Combine(Rechts & "Gen 1", "a.txt")))
        Assert.Equal("v2", File.ReadAllText(Path.Combine(Rechts & "Gen 2", "a.txt")))
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DSO("SELECT zielordner_original FROM profile WHERE profil_id = 3", False))
        Assert.True(Datenbank.Ds.Read())
        Assert.Equal(Rechts, Datenbank.Ds(0))
        Assert.True(Datenbank.DSO("SELECT zielordner FROM profile WHERE profil_id = 4", False))
        Assert.True(Datenbank.Ds.Read())
        Assert.Equal(Anderes, Datenbank.Ds(0))
        Datenbank.DBC()
    End Sub

    ' A shortcut file after the run is handed on to LinkStart.exe, which runs its profile (here the mirror
    ' with generations) once this run has ended.
    <Fact>
    Public Sub UnbeaufsichtigterLaufMitFolgeverknuepfung()
        Schreibe(Path.Combine(Links, "a.txt"), "a")
        Dim Link = Path.Combine(Ordner, "Folge 3.filelogger")
        File.WriteAllText(Link, "/db:" & Db & " /profil:3 /autostart /generation:3 /generationsuffix:Gen" & vbCrLf)
        Assert.Equal(0, Lauf(2, " /url:" & Link))
        Dim Ende = Now.AddSeconds(60)
        While Not File.Exists(Path.Combine(Rechts & "Gen 1", "a.txt")) AndAlso Now < Ende
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal("a", File.ReadAllText(Path.Combine(Rechts & "Gen 1", "a.txt")))
    End Sub

    ' A program before and a URL after run (the URL through flb.exe), the run synchronises, writes its log and
    ' mails it (zipped past /logfilesize) to the SMTP server of /smtpserver, then ends.
    <Fact>
    Public Sub UnbeaufsichtigterLaufMitMail()
        Schreibe(Path.Combine(Links, "a.txt"), "a")
        Dim Vorher = Path.Combine(Ordner, "vorher.exe")
        File.WriteAllText(Vorher, "#!/bin/sh" & vbLf & "touch '" & Vorher & ".lief'" & vbLf)
        Process.Start("chmod", "+x """ & Vorher & """").WaitForExit()
        Dim Web As New System.Text.StringBuilder, Post As New System.Text.StringBuilder
        Using Http = StarteServer("-m http.server 2597 --bind 127.0.0.1", 2597, Web), Smtp = StarteServer("-m aiosmtpd -n -l 127.0.0.1:" & SmtpPort, SmtpPort, Post)
            Try
                Assert.Equal(0, Lauf(2, " /urlvorher:" & Vorher & " /urlvorherwait:1 /url:http://127.0.0.1:2597/nachher /urlwait:1" &
                                        " /emailto1:admin@example.org /emailto2:zweit@example.org /emailto2error /smtpserver:127.0.0.1:" & SmtpPort & " /sendlogfile /logfilesize:1"))
                Dim Ende = Now.AddSeconds(10)
                While Not (Text(Post).Contains("END MESSAGE") AndAlso Text(Web).Contains("GET /nachher")) AndAlso Now < Ende
                    Threading.Thread.Sleep(100)
                End While
            Finally
                For Each P In {Http, Smtp}
                    If Not P.HasExited Then P.Kill()
                Next
            End Try
        End Using
        Assert.Equal("a", File.ReadAllText(Path.Combine(Rechts, "a.txt")))
        Assert.True(File.Exists(Vorher & ".lief"))
        Assert.Contains("GET /nachher", Text(Web))
        Assert.Contains("Subject: FileLogger: P2", Text(Post))
        Assert.Contains("filename=logfile.zip", Text(Post))
        ' The second recipient, for errors only, gets nothing after a run without errors.
        Assert.DoesNotContain("Subject: Fehler bei", Text(Post))
    End Sub

    ' A log under /logfilesize goes with the mail as it is, and stays writable, whether the mail went or not: the
    ' lines after the mail are in it.
    <Fact>
    Public Sub UnbeaufsichtigterLaufMitAngehängtemLog()
        Schreibe(Path.Combine(Links, "a.txt"), "a")
        Dim Post As New System.Text.StringBuilder, Mail = " /emailto1:admin@example.org /smtpserver:127.0.0.1:" & SmtpPort & " /sendlogfile /logfilesize:500"
        Using Smtp = StarteServer("-m aiosmtpd -n -l 127.0.0.1:" & SmtpPort, SmtpPort, Post)
            Try
                Assert.Equal(0, Lauf(3, Mail))
                Warte(Function() Text(Post).Contains("END MESSAGE"))
            Finally
                Smtp.Kill()
                Smtp.WaitForExit()
            End Try
        End Using
        Dim Logs = Path.Combine(Home, ".config", "FileLogger", "Logfiles")
        Dim Log = Directory.GetFiles(Logs, "2*.log").Single()
        Assert.Contains("filename=" & Path.GetFileName(Log), Text(Post))
        Assert.Contains("E-Mail-Versand Logfile: E-Mail", File.ReadAllText(Log))
        Schreibe(Path.Combine(Links, "b.txt"), "b")
        Assert.Equal(0, Lauf(3, Mail))
        Assert.Contains("nicht versandt", File.ReadAllText(Directory.GetFiles(Logs, "2*.log").Max()))
    End Sub

    ' A mirror run with errors (a new file for a target folder on a read-only mount) reports them: the mail, whose
    ' text points to the error log, carries it; the second recipient's error mail carries the error log, by SMTP
    ' and through the mail client alike.
    <Fact>
    Public Sub UnbeaufsichtigterLaufMitFehlern()
        Schreibe(Path.Combine(Links, "Unter ordner", "a.txt"), "a")
        Dim Post As New System.Text.StringBuilder, Mail = " /emailto1:admin@example.org /emailto2:zweit@example.org /emailto2error /sendlogfile /logfilesize:500"
        Dim Vorher = Now.AddSeconds(-1)
        Try
            Sperre(Directory.CreateDirectory(Path.Combine(Rechts, "Unter ordner")).FullName)
            Using Smtp = StarteServer("-m aiosmtpd -n -l 127.0.0.1:" & SmtpPort, SmtpPort, Post)
                Try
                    Lauf(3, Mail & " /smtpserver:127.0.0.1:" & SmtpPort)
                    Warte(Function() Text(Post).Split({"END MESSAGE"}, StringSplitOptions.None).Length > 2)
                Finally
                    Smtp.Kill()
                    Smtp.WaitForExit()
                End Try
            End Using
            Lauf(3, Mail)
        Finally
            Aushängen()
        End Try
        Dim Nachrichten = Text(Post).Split({"END MESSAGE"}, StringSplitOptions.None)
        Assert.Contains("Subject: FileLogger: P3", Nachrichten(0))
        Assert.Contains("filename=fehler.log", Nachrichten(0))
        Assert.Contains("Subject: Fehler bei FileLogger: P3", Nachrichten(1))
        Assert.Contains("filename=fehler.log", Nachrichten(1))
        Dim Fehlermail = New DirectoryInfo(Path.Combine(Path.GetTempPath(), "SendFileTo")).GetFiles("*.eml").Where(Function(d) d.LastWriteTime >= Vorher).
            Select(Function(d) File.ReadAllText(d.FullName)).Single(Function(m) m.Contains("To: zweit@example.org"))
        Assert.Contains("fehler.log", Fehlermail)
        Assert.Single(Fehlermail.Split(vbLf).Where(Function(z) z.StartsWith("X-Attachment:")))
    End Sub

    ' A run cancelled in its copy phase (a target folder can't be made on a read-only mount) leaves the deletions it
    ' has not done unsynchronised.
    <Fact>
    Public Sub AbgebrochenerLaufLaesstLoeschungenOffen()
        For Each Name In {"a.txt", "b.txt", "c.txt"}
            Schreibe(Path.Combine(Links, Name), Name)
        Next
        Assert.Equal(0, Lauf(2))
        For Each Name In {"a.txt", "b.txt", "c.txt"}
            File.Delete(Path.Combine(Links, Name))
        Next
        Directory.CreateDirectory(Path.Combine(Links, "Unter ordner", "tiefer"))
        Schreibe(Path.Combine(Links, "Unter ordner", "tiefer", "neu.txt"), "neu")
        Try
            Sperre(Directory.CreateDirectory(Path.Combine(Rechts, "Unter ordner")).FullName)
            Using P = Programm(" /profil:2 /autostart")
                TasteBis("^FileLogger  .*", "Return", Function() P.HasExited)
            End Using
        Finally
            Aushängen()
        End Try
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        Datenbank.DSO("SELECT zieldatei_name, synchronisiert FROM Quelldateien WHERE synchronstatus_aktuell = 7", False)
        Dim Offen = 0
        While Datenbank.Ds.Read()
            If File.Exists(Path.Combine(Rechts, CStr(Datenbank.Ds("zieldatei_name")))) Then
                Assert.Equal(0, CInt(Datenbank.Ds("synchronisiert")))
                Offen += 1
            End If
        End While
        Datenbank.DBC()
        Assert.InRange(Offen, 1, 3)
    End Sub

    ' The file or folder, bind-mounted read-only on itself until Aushängen.
    Private Sub Sperre(Pfad As String)
        Assert.Equal(0, Befehl("mount", "--bind """ & Pfad & """ """ & Pfad & """"))
        Eingehängt.Add(Pfad)
        Assert.Equal(0, Befehl("mount", "-o remount,bind,ro """ & Pfad & """"))
    End Sub

    ' Drive X: on Linux is a mounted folder named X (as FLS lists drives): a folder bind-mounted on Laufwerke/X.
    Private ReadOnly Eingehängt As New List(Of String)

    Private Function Laufwerk(Buchstabe As String) As String
        Dim Wurzel = Path.Combine(Ordner, "Laufwerke", Buchstabe)
        Directory.CreateDirectory(Wurzel)
        Directory.CreateDirectory(Wurzel & " Datenträger")
        Assert.Equal(0, Befehl("mount", "--bind """ & Wurzel & " Datenträger"" """ & Wurzel & """"))
        Eingehängt.Add(Wurzel)
        Return Wurzel
    End Function

    Private Sub Aushängen()
        For Each Wurzel In Eingehängt
            Befehl("umount", """" & Wurzel & """")
        Next
    End Sub

    ' The mirror profile's target as the profile form stores it (zielordner_original too), and runs of it, one per
    ' version of a.txt, each two minutes newer.
    Private Sub Spiegelziel(Ziel As String)
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        Assert.True(Datenbank.DBE("UPDATE profile SET zielordner = '" & Ziel & "', zielordner_original = '" & Ziel & "' WHERE profil_id = 3", False, False))
        Datenbank.DBC()
    End Sub

    Private Geschrieben As Integer

    Private Sub Läufe(Optionen As String, ParamArray Fassungen() As String)
        For Each Fassung In Fassungen
            Geschrieben += 2
            Schreibe(Path.Combine(Links, "a.txt"), Fassung, Geschrieben)
            Assert.Equal(0, Lauf(3, Optionen))
        Next
    End Sub

    ' Drive rotation: with the target's drive K: missing the mirror goes to the first alternative of /drives:;
    ' /drivearound takes the drives in turn and logs each choice.
    <Fact>
    Public Sub SpiegelungMitLaufwerkswechsel()
        Try
            Dim M = Laufwerk("M"), N = Laufwerk("N")
            Spiegelziel(Path.Combine(Ordner, "Laufwerke", "K", "Sicherung"))
            Läufe(" /drives:M_N", "v1")
            Assert.Equal("v1", File.ReadAllText(Path.Combine(M, "Sicherung", "a.txt")))
            ' The two-way profile outside the rotation (no zielordner_original) keeps its target.
            Datenbank.DataSource = Db
            Assert.True(Datenbank.DSO("SELECT zielordner FROM profile WHERE profil_id = 2", False))
            Assert.True(Datenbank.Ds.Read())
            Assert.Equal(Rechts, Datenbank.Ds(0))
            Datenbank.DBC()
            Läufe(" /drives:M_N /drivearound", "v2", "v3")
            Assert.Equal("v2", File.ReadAllText(Path.Combine(M, "Sicherung", "a.txt")))
            Assert.Equal("v3", File.ReadAllText(Path.Combine(N, "Sicherung", "a.txt")))
            Assert.EndsWith("gesichert wird: N:", File.ReadLines(Path.Combine(Home, ".config", "FileLogger", "Logfiles", "DriveAround.log")).Last())
        Finally
            Aushängen()
        End Try
    End Sub

    ' /directcopy onto a full drive (a 1 MB mount named Q): the run ends as a full disk by the free space of the
    ' target's drive and deletes nothing on the incomplete target.
    <Fact>
    Public Sub DirectCopyAufVollesLaufwerk()
        Dim Q = Path.Combine(Ordner, "Laufwerke", "Q")
        Directory.CreateDirectory(Q)
        Assert.Equal(0, Befehl("mount", "-t tmpfs -o size=1m /laufwerk-q """ & Q & """"))
        Eingehängt.Add(Q)
        Try
            Directory.CreateDirectory(Path.Combine(Q, "Sicherung"))
            Schreibe(Path.Combine(Q, "Sicherung", "nur im Ziel.txt"), "bleibt")
            File.WriteAllBytes(Path.Combine(Links, "groß.bin"), New Byte(2 * 1024 * 1024) {})
            Spiegelziel(Path.Combine(Q, "Sicherung"))
            Assert.Equal(0, Lauf(3, " /directcopy"))
            Assert.True(File.Exists(Path.Combine(Q, "Sicherung", "nur im Ziel.txt")))
        Finally
            Aushängen()
        End Try
    End Sub

    ' Root mode: each run writes into "<suffix> <n>" at the root of the target's drive and lists it in
    ' Generationen_<profile>_<letter>.log and in the list on the drive.
    <Fact>
    Public Sub GenerationenImLaufwerk()
        Try
            Dim M = Laufwerk("M")
            Spiegelziel(Path.Combine(M, "Sicherung"))
            Läufe(" /generation:3 /generationsuffix:Gen /suffixisroot", "v1", "v2")
            Assert.Equal("v1", File.ReadAllText(Path.Combine(M, "Gen 1", "Sicherung", "a.txt")))
            Assert.Equal("v2", File.ReadAllText(Path.Combine(M, "Gen 2", "Sicherung", "a.txt")))
            Assert.EndsWith(";M:;Gen 2;True", File.ReadLines(Path.Combine(Home, ".config", "FileLogger", "Logfiles", "Generationen_3_M.log")).First())
            Assert.EndsWith(vbTab & "Gen 2", File.ReadLines(Path.Combine(M, "Gen Generationen.log")).First())
        Finally
            Aushängen()
        End Try
    End Sub

    ' /generationumbenennen: the newest run is always "<suffix> 1", older ones move up, the oldest past /generation: goes.
    <Fact>
    Public Sub GenerationenUmbenennen()
        Try
            Dim M = Laufwerk("M")
            Spiegelziel(Path.Combine(M, "Sicherung"))
            Läufe(" /generation:2 /generationsuffix:Gen /suffixisroot /generationumbenennen", "v1", "v2", "v3")
            Assert.Equal("v3", File.ReadAllText(Path.Combine(M, "Gen 1", "Sicherung", "a.txt")))
            Assert.Equal("v2", File.ReadAllText(Path.Combine(M, "Gen 2", "Sicherung", "a.txt")))
            Assert.False(Directory.Exists(Path.Combine(M, "Gen 3")))
        Finally
            Aushängen()
        End Try
    End Sub

    ' /generationenfullhd: as many generations as the drive holds; the size of one is measured into <suffix>.ini on it.
    <Fact>
    Public Sub GenerationenBisLaufwerkVoll()
        Try
            Dim M = Laufwerk("M")
            Spiegelziel(Path.Combine(M, "Sicherung"))
            Läufe(" /generationenfullhd /generationsuffix:Gen /suffixisroot", "v1", "v2", "v3")
            Assert.Equal("v3", File.ReadAllText(Path.Combine(M, "Gen 3", "Sicherung", "a.txt")))
            Assert.Contains("FileSize=", File.ReadAllText(Path.Combine(M, "Gen.ini")))
        Finally
            Aushängen()
        End Try
    End Sub
End Class
