Imports System.IO
Imports Dallemex
Imports Xunit
Imports FL = FileLogger

' The database tests share Database.Datenbank's static connection; they run alone (FileLogger's start test runs a window).
<CollectionDefinition("Datenbank", DisableParallelization:=True)>
Public Class DatenbankSammlung
End Class

' FileLogger (006): start, project databases, profiles and the optimisation check, through the program's own code.
<Collection("Datenbank")>
Public Class FileLoggerTests

    Private ReadOnly Ordner As String = NeuerOrdner("filelogger")
    Private ReadOnly Vorlage As String = Path.Combine(InstallOrdner, "ressource.mdb")

    Public Sub New()
        FL.AppData = Ordner & "/"
        FL.ProgrammIni = Path.Combine(Ordner, "FileLogger.ini")
        FL.ProjektName = "FileLogger"
    End Sub

    Private Function NeueDatenbank(Name As String) As String
        Dim Datei = Path.Combine(Ordner, Name)
        File.Copy(Vorlage, Datei)
        FL.Datenbank.DataSource = Datei
        Return Datei
    End Function

    Private Function Wert(Sql As String) As Object
        Assert.True(FL.Datenbank.DSO(Sql, False), Sql)
        Assert.True(FL.Datenbank.Ds.Read(), Sql)
        Wert = FL.Datenbank.Ds(0)
        FL.Datenbank.DBC()
    End Function

    <Fact>
    Public Sub ErsterStartLegtProjektAusDerVorlageAn()
        ' Started from the install folder with a fresh home: the project database is made and named in the ini.
        Dim Heim = NeuerOrdner("heim")
        Dim IniDatei = Path.Combine(Heim, ".config", "FileLogger", "FileLogger.ini")
        Dim Projekt = Path.Combine(Heim, ".config", "FileLogger", "profile", "FileLogger.mdb")
        Using P = StarteProgramm("FileLogger.exe", "", Heim)
            Try
                Warte(Function() File.Exists(IniDatei) AndAlso Ini_Lese(IniDatei, "Projektdatenbank") <> "", 60, P)
            Finally
                Beende(Heim)
            End Try
        End Using
        Assert.Equal(Path.GetFullPath(Projekt), Path.GetFullPath(Ini_Lese(IniDatei, "Projektdatenbank").Replace("\", "/")))
        Assert.True(FL.Datenbank.CheckDatenbank(Projekt))
    End Sub

    <Fact>
    Public Sub BeendenSpeichertDasLayout()
        Dim Heim = NeuerOrdner("heim")
        Dim IniDatei = Path.Combine(Heim, ".config", "FileLogger", "FileLogger.ini")
        Using P = StarteProgramm("FileLogger.exe", "", Heim)
            Try
                ' The first start asks once how often to look for updates (OK); then Alt+F4 (Datei > Beenden).
                Taste(" *LiveUpdate", "Return")
                Assert.True(Warte(Function() File.Exists(IniDatei) AndAlso Ini_Lese(IniDatei, "NewsVersion") <> "", 60, P))
                Xdotool("search --name ""FileLogger - Projekt"" windowactivate --sync key alt+F4")
                Assert.True(P.WaitForExit(30000))
            Finally
                Beende(Heim)
            End Try
        End Using
        Assert.NotEqual("", Ini.IniLese("FileLogger - Projekt: FileLogger", "TabProfile.Width", "", IniDatei))
        Assert.NotEqual("", Ini.IniLese("FileLogger - Projekt: FileLogger", "Listview.Columns(5).Width", "", IniDatei))
        Assert.Equal(Ini_Lese(IniDatei, "Projektdatenbank"), Ini.IniLese("Standard", "LetzteProjekte", "", IniDatei).Trim(""""c))
    End Sub

    Private Function Ini_Lese(Datei As String, Schluessel As String) As String
        Return Ini.IniLese("Standard", Schluessel, "", Datei)
    End Function

    <Fact>
    Public Sub DatenbankCheckFolgtDerIni()
        Dim Vorhanden = NeueDatenbank("Vorhanden.mdb")
        Ini.IniSchreibe("Standard", "Projektdatenbank", Vorhanden, FL.ProgrammIni)
        FL.Datenbank.DataSource = ""
        FL.Datenbank.DatenbankCheck()
        Assert.Equal(Vorhanden, FL.Datenbank.DataSource)
    End Sub

    <Fact>
    Public Sub NeueProjektdatenbankWirdDasAktuelleProjekt()
        If Not File.Exists(Path.Combine(Windows.Forms.Application.StartupPath, "ressource.mdb")) Then File.Copy(Vorlage, Path.Combine(Windows.Forms.Application.StartupPath, "ressource.mdb"))
        Dim Datei = Path.Combine(Ordner, "neu", "Zweites Projekt.mdb")
        Assert.True(FL.Datenbank.DatenbankNeuanlage(Datei, False))
        Assert.Equal(Datei, FL.Datenbank.DataSource)
        Assert.Equal(Datei, Ini.IniLese("Standard", "Projektdatenbank", "", FL.ProgrammIni))
        Assert.True(FL.Datenbank.CheckDatenbank(Datei))
        Assert.Equal(1L, CLng(Wert("SELECT letztesProfil FROM _projekt")))
    End Sub

    <Fact>
    Public Sub KeineFileLoggerDatenbankWirdAbgelehnt()
        Dim Text = Path.Combine(Ordner, "text.mdb")
        File.WriteAllText(Text, "keine Datenbank")
        Assert.False(FL.Datenbank.CheckDatenbank(Text))
        Assert.False(FL.Datenbank.CheckDatenbank(Path.Combine(Ordner, "fehlt.mdb")))
        ' A database without the project tables.
        Dim Fremd = NeueDatenbank("fremd.mdb")
        Assert.True(FL.Datenbank.DBE("DROP TABLE _projekt", False, False))
        FL.Datenbank.DBC()
        Assert.False(FL.Datenbank.CheckDatenbank(Fremd))
        Assert.True(FL.Datenbank.CheckDatenbank(NeueDatenbank("gut.mdb")))
    End Sub

    <Fact>
    Public Sub ProjektGruppeUndProfilBekommenIhrenPfad()
        NeueDatenbank("profile.mdb")
        Dim Projekt = FL.Datenbank.ProfilNeuanlage(1, True, 2, "Sicherung Bücher")
        ' NeueGruppe and NeuesProfil hold the shared reader open on the parent row while they call it.
        FL.Datenbank.DBO()
        Assert.True(FL.Datenbank.DSO("select * from profile where profil_id=" & Projekt, False))
        FL.Datenbank.Ds.Read()
        Dim Gruppe = FL.Datenbank.ProfilNeuanlage(Projekt, True, FL.Datenbank.Ds("synchrontyp"), "Neue Gruppe")
        Dim Profil = FL.Datenbank.ProfilNeuanlage(Gruppe, False, FL.Datenbank.Ds("synchrontyp"), "Neues Profil")
        Assert.Equal(2, CInt(FL.Datenbank.Ds("synchrontyp")))
        FL.Datenbank.DBC()
        Assert.Equal("1." & Projekt & "." & Gruppe & "." & Profil, Wert("SELECT profil_path FROM profile WHERE profil_id=" & Profil))
        Assert.Equal(True, Wert("SELECT gruppe FROM profile WHERE profil_id=" & Gruppe))
        Assert.Equal(1L, CLng(Wert("SELECT Count(*) FROM profile WHERE gruppe=True AND profil_id=" & Gruppe)))
        Assert.Equal("Sicherung Bücher", Wert("SELECT profil FROM profile WHERE profil_id=" & Projekt))
        ' The subtree query of Standard.AlleEinträgeLöschen finds the group and the profile.
        Assert.Equal(3L, CLng(Wert("SELECT Count(*) FROM profile WHERE profil_path='1." & Projekt & "' Or profil_path Like '1." & Projekt & ".%'")))
    End Sub

    <Fact>
    Public Sub FastSynchOhneElternSortiertNachDerWurzel()
        NeueDatenbank("fastsynch.mdb")
        Dim Id = FL.Datenbank.ProfilNeuanlage(-1, False, 2, "FastSynch")
        Assert.Equal(CStr(Id), Wert("SELECT profil_path FROM profile WHERE profil_id=" & Id))
        ' HoleProfile reads the rows by profil_path and needs the root first.
        Assert.Equal(0L, CLng(Wert("SELECT parent_id FROM profile ORDER BY profil_path, gruppe")))
    End Sub

    <Fact>
    Public Sub OptimierungErstNachVerdoppelung()
        Dim Datei = NeueDatenbank("optimierung.mdb")
        ' The first check notes the size; compacting is not due.
        Assert.False(FL.Datenbank.PrüfeDatenbankoptimierung(False))
        Assert.Equal(CStr(New FileInfo(Datei).Length), Ini.IniLese("FileLogger", "Datenbankgrößeoptimierung", "", FL.ProgrammIni))
        Using S = File.Open(Datei, FileMode.Append)
            S.Write(New Byte(CInt(New FileInfo(Datei).Length) + 10) {}, 0, CInt(New FileInfo(Datei).Length) + 10)
        End Using
        ' At start (False) the size is only checked; at exit (True) dbk.exe is due and the size noted.
        Assert.True(FL.Datenbank.PrüfeDatenbankoptimierung(False))
        Assert.True(FL.Datenbank.PrüfeDatenbankoptimierung(True))
        Assert.False(FL.Datenbank.PrüfeDatenbankoptimierung(True))
    End Sub

    <Fact>
    Public Sub OptionenWerdenGespeichertUndWiederGelesen()
        Using F As New FL.Einstellungen
            F.Show()
            F.MyVorÜberschreibeInPapierkorb.Checked = True
            F.LöscheLogfiles.Value = 7
            F.MessageSystrayAutostart.Checked = True
            F.OK_Button.PerformClick()
        End Using
        ' The option is written under the key FileLogger.4.vb and the dialog read (no trailing blank).
        Assert.Equal("True", Ini.IniLese("Standard", "VorÜberschreibeInPapierkorb", "", FL.ProgrammIni))
        Using F As New FL.Einstellungen
            F.Show()
            Assert.True(F.MyVorÜberschreibeInPapierkorb.Checked)
            Assert.Equal(7D, F.LöscheLogfiles.Value)
            F.Close()
        End Using
    End Sub

    ' ---- FileLogger.exe started from the install folder and driven through its window ----

    ' A home of its own: the ini with the given [Standard] lines, LiveUpdate's check frequency
    ' (-1 no check, 0 at each start with the last check long ago), and an xdg-open that notes what it opens.
    Private Function NeuesHeim(Frequenz As Integer, ParamArray Zeilen() As String) As String
        Dim Heim = NeuerOrdner("heim")
        Directory.CreateDirectory(Path.Combine(Heim, ".config", "FileLogger"))
        File.WriteAllText(IniIn(Heim), "[Standard]" & vbLf & String.Join(vbLf, Zeilen) & vbLf)
        UpdateFrequenz(Heim, Frequenz)
        Directory.CreateDirectory(Path.Combine(Heim, "bin"))
        File.WriteAllText(Path.Combine(Heim, "bin", "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> """ & Path.Combine(Heim, "geöffnet.txt") & """" & vbLf)
        Befehl("chmod", "+x """ & Path.Combine(Heim, "bin", "xdg-open") & """")
        Return Heim
    End Function

    Private Shared Sub UpdateFrequenz(Heim As String, Frequenz As Integer)
        Dim Registry = Path.Combine(Heim, ".mono", "registry", "CurrentUser", "software", "vb and vba program settings", "dallemexliveupdate", "filelogger")
        Directory.CreateDirectory(Registry)
        File.WriteAllText(Path.Combine(Registry, "values.xml"), "<values><value name=""Datum"" type=""string"">2020-01-01 00:00:00</value><value name=""Frequenz"" type=""string"">" & Frequenz & "</value></values>")
    End Sub

    Private Shared Function IniIn(Heim As String) As String
        Return Path.Combine(Heim, ".config", "FileLogger", "FileLogger.ini")
    End Function

    ' A project database in Heim, named in its ini: group Büro (2) with the two-way profiles Dokumente (3, selected
    ' at start) and Fotos (4), and beside it Musik (5), each with a stored file row; source and target are empty folders.
    Private Function NeuesProjekt(Heim As String) As String
        Dim Db = Path.Combine(Heim, "Projekt.mdb")
        File.Copy(Vorlage, Db)
        Directory.CreateDirectory(Path.Combine(Heim, "links"))
        Directory.CreateDirectory(Path.Combine(Heim, "rechts"))
        FL.Datenbank.DataSource = Db
        Assert.True(FL.Datenbank.DBO())
        For Each Anweisung In {"INSERT INTO Profile (profil_id, parent_id, profil, profil_path, gruppe, synchrontyp) VALUES (2, 1, 'Büro', '1.2', -1, 1)",
                         "INSERT INTO Profile (profil_id, parent_id, profil, profil_path, synchrontyp, quellordner, zielordner) VALUES (3, 2, 'Dokumente', '1.2.3', 1, '" & Heim & "/links/', '" & Heim & "/rechts/')",
                         "INSERT INTO Profile (profil_id, parent_id, profil, profil_path, synchrontyp, quellordner, zielordner) VALUES (4, 2, 'Fotos', '1.2.4', 1, '" & Heim & "/links/', '" & Heim & "/rechts/')",
                         "INSERT INTO Profile (profil_id, parent_id, profil, profil_path, synchrontyp, quellordner, zielordner) VALUES (5, 1, 'Musik', '1.5', 1, '" & Heim & "/links/', '" & Heim & "/rechts/')",
                         "INSERT INTO Dateien (profil_id, quelldatei_name, datei_id) VALUES (3, 'a.txt', 1)",
                         "INSERT INTO Dateien (profil_id, quelldatei_name, datei_id) VALUES (4, 'b.txt', 2)",
                         "INSERT INTO Dateien (profil_id, quelldatei_name, datei_id) VALUES (5, 'c.txt', 3)",
                         "UPDATE _projekt SET letztesProfil = 3"}
            Assert.True(FL.Datenbank.DBE(Anweisung, False, False), Anweisung)
        Next
        FL.Datenbank.DBC()
        Ini.IniSchreibe("Standard", "Projektdatenbank", Db, IniIn(Heim))
        Return Db
    End Function

    Private Function WertIn(Db As String, Sql As String) As Object
        FL.Datenbank.DataSource = Db
        Return Wert(Sql)
    End Function

    ' Starts FileLogger.exe with Heim as its home.
    Private Sub StarteFileLogger(Heim As String)
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(InstallOrdner, "FileLogger.exe") & """") With {.WorkingDirectory = InstallOrdner, .UseShellExecute = False}
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Info.EnvironmentVariables("HOME") = Heim
        Info.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        Info.EnvironmentVariables.Remove("XDG_DATA_HOME")
        Info.EnvironmentVariables("PATH") = Path.Combine(Heim, "bin") & ":" & Environment.GetEnvironmentVariable("PATH")
        ' As in StarteProgramm: the test process's own forms (the tray form of an in-process test among them) leave the display first.
        Windows.Forms.Application.DoEvents()
        Process.Start(Info).Dispose()
    End Sub

    ' The first visible window whose whole title matches Titel (a pattern), waited for.
    Private Function Fenster(Titel As String) As String
        Return SucheFenster("^" & Titel & "$")
    End Function

    ' Sends the keys to the window (Mono shows a form once its Load has run) until they have their effect, by default
    ' that the window has closed (the window below takes keys again only then).
    Private Sub Taste(Titel As String, Tasten As String, Optional Wirkung As Func(Of Boolean) = Nothing)
        Dim Id = Fenster(Titel)
        Assert.NotEqual("", Id)
        TasteBis("^" & Titel & "$", Tasten, If(Wirkung, Function() Not Xdotool("search --onlyvisible --name ""^" & Titel & "$""", 5).Contains(Id)))
    End Sub

    ' The main window's menu by keys: each group of keys but the last opens one more drop-down, the last one chooses.
    Private Sub Hauptmenü(ParamArray Tasten() As String)
        Menü(Hauptfenster(), Tasten.Select(Function(t) "key --delay 150 " & t).ToArray())
    End Sub

    ' The main window, once the window of the tray program it started no longer takes the focus.
    Private Function Hauptfenster() As String
        Dim Id = Fenster("FileLogger - Projekt: Projekt")
        WarteAufTrayProgramm()
        Return Id
    End Function

    ' Bearbeiten > Eigenschaften opens the profile's properties, F2 renames it; for its group "Synchronstatus ... zurücksetzen"
    ' forgets the stored files and Löschen deletes it with its profiles.
    <Fact>
    Public Sub EigenschaftenUmbenennenZuruecksetzenLoeschen()
        Dim Heim = NeuesHeim(-1)
        Dim Db = NeuesProjekt(Heim)
        Try
            StarteFileLogger(Heim)
            ' Bearbeiten > Eigenschaften: the new name in the dialog, OK.
            Hauptmenü("alt+b", "e")
            Taste("Profileinstellungen", "ctrl+a B e l e g e Return")
            Assert.True(Warte(Function() CStr(WertIn(Db, "SELECT profil FROM Profile WHERE profil_id=3")) = "Belege"))
            ' F2 edits the node's label.
            Xdotool("windowactivate --sync " & Hauptfenster() & " key F2")
            Assert.NotEqual("", Fenster("Belege"))
            Xdotool("key --delay 150 End space A l t Return")
            Assert.True(Warte(Function() CStr(WertIn(Db, "SELECT profil FROM Profile WHERE profil_id=3")) = "Belege Alt"))
            Assert.True(Warte(Function() Xdotool("search --onlyvisible --name ""^Belege""", 5) = ""))
            ' Up selects the group Büro; Bearbeiten > Synchronstatus in Gruppe "Büro" zurücksetzen (OK) forgets its profiles' files.
            Xdotool("windowactivate --sync " & Hauptfenster() & " key Up")
            Assert.True(Warte(Function() CLng(WertIn(Db, "SELECT letztesProfil FROM _projekt")) = 2))
            Hauptmenü("alt+b", "z")
            Taste("FileLogger  Warnung", "Return")
            Assert.True(Warte(Function() CLng(WertIn(Db, "SELECT Count(*) FROM Dateien WHERE profil_id IN (3, 4)")) = 0))
            Assert.Equal(3L, CLng(WertIn(Db, "SELECT Count(*) FROM Profile WHERE profil_id IN (2, 3, 4)")))
            ' Bearbeiten > Löschen (Ja) deletes the group with its profiles.
            Hauptmenü("alt+b", "l")
            Taste("FileLogger  Frage", "Return")
            Assert.True(Warte(Function() CLng(WertIn(Db, "SELECT Count(*) FROM Profile WHERE profil_id IN (2, 3, 4)")) = 0))
            Assert.Equal(1L, CLng(WertIn(Db, "SELECT Count(*) FROM Dateien WHERE profil_id=5")))
            Assert.Equal("Musik", WertIn(Db, "SELECT profil FROM Profile WHERE profil_id=5"))
        Finally
            Beende(Heim)
        End Try
    End Sub
    ' Bearbeiten > Verknüpfung erstellen starts FLL for the selected profile (the shortcut it saves is the effect);
    ' Datei > Verknüpfungen lists and runs it (the profile's compare writes its log); "Verknüpfungen bearbeiten..." starts FLL's file choice.
    <Fact>
    Public Sub VerknuepfungErstellenStartenBearbeiten()
        Dim Heim = NeuesHeim(-1)
        Dim Db = NeuesProjekt(Heim)
        Dim Link = Path.Combine(Heim, ".config", "FileLogger", "Verknüpfungen", "Dokumente.filelogger")
        Dim Logfiles = Path.Combine(Heim, ".config", "FileLogger", "Logfiles")
        Try
            StarteFileLogger(Heim)
            Dim Haupt = Hauptfenster()
            Hauptmenü("alt+b", "v")
            Taste("Verkn.*pfung erstellen", "Return", Function() Fenster("Verkn.*pfung speichern") <> "")
            Taste("Verkn.*pfung speichern", "Return")
            Assert.True(Warte(Function() File.Exists(Link)))
            Assert.Equal("/db:" & Db & " /profil:3", File.ReadAllText(Link).TrimEnd())
            Verknüpfungsmenü(Haupt, "Return")
            Taste("FileLogger  Info", "Return")
            Assert.True(Warte(Function() Directory.GetFiles(Logfiles, "*.log").Any(Function(d) File.ReadAllText(d).Contains("Dokumente (ID: 3)"))))
            Verknüpfungsmenü(Haupt, "Up Return")
            Assert.NotEqual("", Fenster("Verkn.*pfung ausw.*hlen"))
        Finally
            Beende(Heim)
        End Try
    End Sub

    ' Datei > Verknüpfungen (the last item but one) > the item Tasten choose (Return the first, Up Return the last): Datei
    ' opened by the mouse, as Mono opens this menu by no key (matchbox shows the main window at the top left).
    Private Sub Verknüpfungsmenü(Haupt As String, Tasten As String)
        Menü(Haupt, "mousemove 44 35 click 1", "key --delay 150 Up Up Right", "key --delay 150 " & Tasten)
    End Sub
    ' Aktionen > Aufräumen > leere Ordner löschen (the folder offered is the last one chosen, from the ini) deletes the
    ' empty folders below it and logs them; Papierkörbe leeren empties the trash.
    <Fact>
    Public Sub LeereOrdnerUndPapierkorb()
        Dim Heim = NeuesHeim(-1)
        NeuesProjekt(Heim)
        Dim Ordner = Path.Combine(Heim, "aufräumen")
        Directory.CreateDirectory(Path.Combine(Ordner, "leer", "auch leer"))
        Directory.CreateDirectory(Path.Combine(Ordner, "voll"))
        File.WriteAllText(Path.Combine(Ordner, "voll", "datei.txt"), "x")
        Ini.IniSchreibe("FileLogger - Projekt: Projekt", "LeereOrdnerLöschen", Ordner, IniIn(Heim))
        Dim Papierkorb = Path.Combine(Heim, ".local", "share", "Trash")
        Directory.CreateDirectory(Path.Combine(Papierkorb, "files"))
        File.WriteAllText(Path.Combine(Papierkorb, "files", "alt.txt"), "x")
        Try
            StarteFileLogger(Heim)
            Hauptmenü("alt+k", "Up Right", "Return")
            Taste("Browse For Folder", "Return")
            Taste("FileLogger  Frage", "Return")
            Assert.True(Warte(Function() Not Directory.Exists(Path.Combine(Ordner, "leer"))))
            Assert.True(File.Exists(Path.Combine(Ordner, "voll", "datei.txt")))
            Assert.Contains(Path.Combine(Ordner, "leer", "auch leer"), File.ReadAllText(Directory.GetFiles(Path.Combine(Heim, ".config", "FileLogger", "Logfiles"), "*.log").Single()))
            ' "Alle leeren Ordner wurden gelöscht." (OK: a message without title, found by its text), then Papierkörbe leeren.
            Assert.NotEqual("", Fenster("Alle leeren Ordner wurden gel.*scht\."))
            Xdotool("key Return")
            Assert.True(Warte(Function() Xdotool("search --onlyvisible --name ""^Alle leeren Ordner""", 5) = ""))
            Hauptmenü("alt+k", "Up Right", "Down Return")
            Taste("FileLogger  Frage", "Return")
            Assert.True(Warte(Function() Directory.GetFiles(Path.Combine(Papierkorb, "files")).Length = 0))
        Finally
            Beende(Heim)
        End Try
    End Sub
    ' The check at start finds a component newer than the installed one in the list at [Standard] UpdateUrl and,
    ' confirmed, starts LiveUpdate.exe on that list; Hilfe > LiveUpdate starts it again.
    <Fact>
    Public Sub UpdatePruefungBeimStartUndAusDemMenue()
        Dim Server = NeuerOrdner("updateliste")
        File.WriteAllText(Path.Combine(Server, "update.lst"), "/komponente:Probe /kategorie:alle /version:1.0.0 /vergleich:fehlt_" & Guid.NewGuid().ToString("N") & ".txt /url:http://127.0.0.1:2680/probe.txt /ziel:" & vbLf)
        Dim Heim = NeuesHeim(0, "UpdateUrl=http://127.0.0.1:2680/update.lst")
        NeuesProjekt(Heim)
        Dim Ausgabe As New System.Text.StringBuilder
        Using Http = StarteServer("-m http.server 2680 --bind 127.0.0.1 --directory " & Server, 2680, Ausgabe)
            Try
                StarteFileLogger(Heim)
                ' "Möchten Sie das LiveUpdate starten?" (Ja): LiveUpdate shows its window, reads the same list and ends the
                ' running FileLogger to update it.
                Dim Abrufe = Function() Text(Ausgabe).Split(ChrW(10)).Count(Function(z) z.Contains("GET /update.lst"))
                Fenster("FileLogger  Frage")
                Dim Vorher = Abrufe()
                Taste("FileLogger  Frage", "Return")
                Assert.NotEqual("", Fenster("FileLogger - LiveUpdate"))
                Assert.True(Warte(Function() Abrufe() > Vorher))
                Assert.True(Warte(Function() Not FileLoggerLäuft(Heim)))
                BeendeLiveUpdate(Heim)
                ' Started again without the check: Hilfe > LiveUpdate.
                UpdateFrequenz(Heim, -1)
                StarteFileLogger(Heim)
                Vorher = Abrufe()
                Hauptmenü("alt+h", "l")
                Assert.NotEqual("", Fenster("FileLogger - LiveUpdate"))
                Assert.True(Warte(Function() Abrufe() > Vorher))
                Assert.True(Warte(Function() Not FileLoggerLäuft(Heim)))
            Finally
                Beende(Heim)
                If Not Http.HasExited Then Http.Kill()
            End Try
        End Using
    End Sub

    ' Whether FileLogger.exe runs with Heim as its home.
    Private Function FileLoggerLäuft(Heim As String) As Boolean
        Return Laufende("FileLogger.exe").Intersect(MitHeim(Heim)).Any()
    End Function

    Private Sub BeendeLiveUpdate(Heim As String)
        For Each Eintrag In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(Eintrag & "/environ").Contains("HOME=" & Heim & ChrW(0)) AndAlso File.ReadAllText(Eintrag & "/cmdline").Contains("liveupdate.exe") Then Process.GetProcessById(CInt(Path.GetFileName(Eintrag))).Kill()
            Catch ex As Exception
            End Try
        Next
        Assert.True(Warte(Function() Xdotool("search --onlyvisible --name ""^FileLogger - LiveUpdate$""", 5) = ""))
    End Sub
    ' A FileLogger.exe of another date in the folder [Standard] UpdateOrdnerLokal makes the start hand over to
    ' DBW.exe (local update), which copies the folder's newer files into the program folder.
    <Fact>
    Public Sub LokalesUpdateStartetDBW()
        Dim Lokal = NeuerOrdner("lokal")
        Dim Name = "probe_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt"
        File.WriteAllText(Path.Combine(Lokal, "FileLogger.exe"), "alt")
        File.SetLastWriteTime(Path.Combine(Lokal, "FileLogger.exe"), #1/1/2001#)
        Directory.CreateDirectory(Path.Combine(Lokal, "Hilfe"))
        File.WriteAllText(Path.Combine(Lokal, "Hilfe", Name), "neu")
        Dim Heim = NeuesHeim(-1, "UpdateOrdnerLokal=" & Lokal)
        Dim Ziel = Path.Combine(InstallOrdner, "Hilfe", Name)
        Try
            StarteFileLogger(Heim)
            ' "Es wurden aktualisierte Programmkomponenten gefunden." (OK)
            Taste("FileLogger  Info", "Return")
            Assert.True(Warte(Function() File.Exists(Ziel) AndAlso File.ReadAllText(Ziel) = "neu"))
            ' The older FileLogger.exe of the folder is not copied.
            Assert.True(New FileInfo(Path.Combine(InstallOrdner, "FileLogger.exe")).Length > 3)
            ' DBW restarts FileLogger through luc.exe once DBW has ended, and it asks again.
            Assert.NotEqual("", Fenster("FileLogger  Info"))
        Finally
            Beende(Heim)
            File.Delete(Ziel)
        End Try
    End Sub
    ' After a run with errors ([Standard] Fehler) the start says so, opens Logfiles/fehler.log and deletes it on Ja;
    ' the log of the last unattended run ([Standard] LetztesLogfile) is offered and opened once; Extras > Logfiles opens
    ' the folder. What the program opens goes to xdg-open (the home's own, which notes it).
    <Fact>
    Public Sub FehlerlogLetztesLogUndLogordner()
        Dim Heim = NeuesHeim(-1, "Fehler=True")
        NeuesProjekt(Heim)
        Dim Logfiles = Path.Combine(Heim, ".config", "FileLogger", "Logfiles")
        Directory.CreateDirectory(Logfiles)
        File.WriteAllText(Path.Combine(Logfiles, "fehler.log"), "Fehler")
        File.WriteAllText(Path.Combine(Logfiles, "letztes.log"), "Lauf")
        Ini.IniSchreibe("Standard", "LetztesLogfile", Path.Combine(Logfiles, "letztes.log"), IniIn(Heim))
        Dim Geöffnet = Function() If(File.Exists(Path.Combine(Heim, "geöffnet.txt")), File.ReadAllLines(Path.Combine(Heim, "geöffnet.txt")), {})
        Try
            StarteFileLogger(Heim)
            ' "Bei der letzten Synchronisation sind Fehler aufgetreten." (OK), "Fehler-Logdatei löschen?" (Ja),
            ' "Soll die Log-Datei der letzten automatischen Synchronisation angezeigt werden?" (Ja).
            Taste("FileLogger  Info", "Return")
            Taste("FileLogger  Frage", "Return")
            Assert.True(Warte(Function() Not File.Exists(Path.Combine(Logfiles, "fehler.log"))))
            Taste("FileLogger  Frage", "Return")
            Assert.True(Warte(Function() Geöffnet().Length = 2))
            Assert.Equal({Path.Combine(Logfiles, "fehler.log"), Path.Combine(Logfiles, "letztes.log")}, Geöffnet())
            Hauptmenü("alt+x", "l")
            Assert.True(Warte(Function() Geöffnet().Length = 3))
            Assert.Equal(Logfiles, Geöffnet()(2).TrimEnd("/"c))
            Assert.Equal("False", Ini.IniLese("Standard", "Fehler", "", IniIn(Heim)))
            Assert.Equal("", Ini.IniLese("Standard", "LetztesLogfile", "", IniIn(Heim)))
        Finally
            Beende(Heim)
        End Try
    End Sub
End Class
