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
    Public Sub F1_ErsterStartLegtProjektAusDerVorlageAn()
        ' Started from the install folder with a fresh home: the project database is made and named in the ini.
        Dim Heim = NeuerOrdner("heim")
        Dim IniDatei = Path.Combine(Heim, ".config", "FileLogger", "FileLogger.ini")
        Dim Projekt = Path.Combine(Heim, ".config", "FileLogger", "profile", "FileLogger.mdb")
        Using P = StarteProgramm("FileLogger.exe", "", Heim)
            Try
                Warte(Function() File.Exists(IniDatei) AndAlso Ini_Lese(IniDatei, "Projektdatenbank") <> "", 60, P)
            Finally
                If Not P.HasExited Then P.Kill()
            End Try
        End Using
        Assert.Equal(Path.GetFullPath(Projekt), Path.GetFullPath(Ini_Lese(IniDatei, "Projektdatenbank").Replace("\", "/")))
        Assert.True(FL.Datenbank.CheckDatenbank(Projekt))
    End Sub

    <Fact>
    Public Sub F25_BeendenSpeichertDasLayout()
        Dim Heim = NeuerOrdner("heim")
        Dim IniDatei = Path.Combine(Heim, ".config", "FileLogger", "FileLogger.ini")
        Using P = StarteProgramm("FileLogger.exe", "", Heim)
            Try
                ' The first start asks once how often to look for updates (OK); then Alt+F4 (Datei > Beenden).
                Assert.True(Warte(Function() Xdotool("search --name ""LiveUpdate""") <> "", 60, P))
                Xdotool("search --name ""LiveUpdate"" windowactivate --sync key Return")
                Assert.True(Warte(Function() File.Exists(IniDatei) AndAlso Ini_Lese(IniDatei, "NewsVersion") <> "", 60, P))
                Xdotool("search --name ""FileLogger - Projekt"" windowactivate --sync key alt+F4")
                Assert.True(P.WaitForExit(30000))
            Finally
                If Not P.HasExited Then P.Kill()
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
    Public Sub F1_DatenbankCheckFolgtDerIniUndLegtSonstAn()
        Dim Vorhanden = NeueDatenbank("Vorhanden.mdb")
        Ini.IniSchreibe("Standard", "Projektdatenbank", Vorhanden, FL.ProgrammIni)
        FL.Datenbank.DataSource = ""
        FL.Datenbank.DatenbankCheck()
        Assert.Equal(Vorhanden, FL.Datenbank.DataSource)
        ' A project database that is gone: the default project is made (from the template next to the program).
        File.Delete(Vorhanden)
        If Not File.Exists(Path.Combine(Windows.Forms.Application.StartupPath, "ressource.mdb")) Then File.Copy(Vorlage, Path.Combine(Windows.Forms.Application.StartupPath, "ressource.mdb"))
        FL.Datenbank.DatenbankCheck()
        Assert.Equal(Ordner & "/profile\FileLogger.mdb", FL.Datenbank.DataSource)
        Assert.Equal(FL.Datenbank.DataSource, Ini.IniLese("Standard", "Projektdatenbank", "", FL.ProgrammIni))
    End Sub

    <Fact>
    Public Sub F2_NeueProjektdatenbankWirdDasAktuelleProjekt()
        If Not File.Exists(Path.Combine(Windows.Forms.Application.StartupPath, "ressource.mdb")) Then File.Copy(Vorlage, Path.Combine(Windows.Forms.Application.StartupPath, "ressource.mdb"))
        Dim Datei = Path.Combine(Ordner, "neu", "Zweites Projekt.mdb")
        Assert.True(FL.Datenbank.DatenbankNeuanlage(Datei, False))
        Assert.Equal(Datei, FL.Datenbank.DataSource)
        Assert.Equal(Datei, Ini.IniLese("Standard", "Projektdatenbank", "", FL.ProgrammIni))
        Assert.True(FL.Datenbank.CheckDatenbank(Datei))
        Assert.Equal(1L, CLng(Wert("SELECT letztesProfil FROM _projekt")))
    End Sub

    <Fact>
    Public Sub F3_KeineFileLoggerDatenbankWirdAbgelehnt()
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
    Public Sub F5_ProjektGruppeUndProfilBekommenIhrenPfad()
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
    Public Sub F5_FastSynchOhneElternSortiertNachDerWurzel()
        NeueDatenbank("fastsynch.mdb")
        Dim Id = FL.Datenbank.ProfilNeuanlage(-1, False, 2, "FastSynch")
        Assert.Equal(CStr(Id), Wert("SELECT profil_path FROM profile WHERE profil_id=" & Id))
        ' HoleProfile reads the rows by profil_path and needs the root first.
        Assert.Equal(0L, CLng(Wert("SELECT parent_id FROM profile ORDER BY profil_path, gruppe")))
    End Sub

    <Fact>
    Public Sub F4_OptimierungErstNachVerdoppelung()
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
    Public Sub F21_OptionenWerdenGespeichertUndWiederGelesen()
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
End Class
