Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Dallemex
Imports Database
Imports Xunit

' FLL (shortcut editor) and FLS (tray and scheduler): started from the install folder as FileLogger starts them,
' or their own form classes driven as their menu and timers drive them.
<Collection("Datenbank")>
Public Class ShortcutTests
    Implements IDisposable

    Private Const Schlüssel As String = "5c7b103a-f4d8-4904-8b12-ed22caf9d349"
    Private ReadOnly Home As String = NeuerOrdner("verknuepfung")
    Private ReadOnly AppData As String = Path.Combine(Home, ".config", "FileLogger") & "/"
    Private ReadOnly Links As String = AppData & "Verknüpfungen/"
    Private ReadOnly Db As String = Path.Combine(Home, "Projekt.mdb")
    Private ReadOnly Meldungen As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Links)
        File.Copy(Path.Combine(InstallOrdner, "ressource.mdb"), Db)
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        ' A group and two profiles: Dokumente a mirror (synchrontyp 2), Fotos a two-way sync (1).
        Assert.True(Datenbank.DBE("INSERT INTO Profile (profil_id, parent_id, profil, profil_path, gruppe) VALUES (2, 1, 'Büro', '1.2', -1)", False, False))
        Assert.True(Datenbank.DBE("INSERT INTO Profile (profil_id, parent_id, profil, profil_path, synchrontyp) VALUES (3, 2, 'Dokumente', '1.2.3', 2)", False, False))
        Assert.True(Datenbank.DBE("INSERT INTO Profile (profil_id, parent_id, profil, profil_path, synchrontyp) VALUES (4, 2, 'Fotos', '1.2.4', 1)", False, False))
        Datenbank.DBC()
    End Sub

    <Fact>
    Public Sub NeueVerknuepfungFuerProfil()
        Using P = StarteProgramm("FLL.exe", "/db:" & Db & " /profil:3 /profilname:Dokumente", Home)
            Taste("Verkn.*pfung erstellen", "Return", AddressOf Speichern)
            Taste("Verkn.*pfung speichern", "Return", Function() P.HasExited)
        End Using
        Beende()
        Assert.Equal("/db:" & Db & " /profil:3", File.ReadAllText(Links & "Dokumente.filelogger").TrimEnd())
        Assert.Equal(Links.TrimEnd("/"c), CStr(Ini.IniLese("Standard", "VerknüpfungInitialDirectory", "", AppData & "FileLogger.ini")))
    End Sub

    <Fact>
    Public Sub VerknuepfungBearbeiten()
        ' As FLS's "Bearbeiten" starts it: the switches are read, OK writes them back to the same file in FLL's order.
        Dim Link = Links & "Backup.filelogger"
        File.WriteAllText(Link, "/profil:3 /timer:07_30 /db:" & Db & " /autostart /drives:e:_f: /emailto1:a@example.org /smtpserver:127.0.0.1:25 /user:u /passwort:" & MyStrings.Verschlüsseln(Schlüssel, "Geheim") & vbCrLf)
        Using P = StarteProgramm("FLL.exe", """FileLoggerLink:" & Link & """", Home)
            Taste("Verkn.*pfung erstellen", "Return", Function() P.HasExited)
        End Using
        Beende()
        Dim Neu = File.ReadAllText(Link).TrimEnd()
        Assert.StartsWith("/db:" & Db & " /profil:3 /autostart /drives:E_F /timer:07_30 /timermo:True /timerdi:True /timermi:True /timerdo:True /timerfr:True /timersa:True /timerso:True /timerwait:6 /emailto1:a@example.org /smtpserver:127.0.0.1:25 /user:u /passwort:", Neu)
        ' FileLogger reads the password with its own key: the same one.
        Assert.Equal("Geheim", MyStrings.Entschlüsseln(Schlüssel, Neu.Substring(Neu.IndexOf("/passwort:") + 10)))
    End Sub

    <Fact>
    Public Sub TestmailUeberSmtp()
        Dim Ausgabe As New System.Text.StringBuilder
        Using Smtp = StarteServer("-m aiosmtpd -n -l 127.0.0.1:2596", 2596, Ausgabe), F As New FLL.myVerknüpfung
            Element(F, "EmailTo1").Text = "an@example.org"
            Element(F, "SmtpServer").Text = "127.0.0.1:2596"
            CType(Element(F, "smptmail"), CheckBox).Checked = True
            Aufruf(F, "LinkLabel2_LinkClicked", Nothing, Nothing)
            Assert.True(Warte(Function() Text(Ausgabe).Contains("END MESSAGE")))
            Smtp.Kill()
            Smtp.WaitForExit()
            Assert.Contains("erfolgreich eine Test-E-Mail an an@example.org", Meldungen.Single())
            Assert.Contains("Subject: FileLogger-Testmail", Text(Ausgabe))
            ' Without an SMTP account the mail goes to the mail client (MapiMail).
            Dim Vorher = Now.AddSeconds(-1)
            CType(Element(F, "smptmail"), CheckBox).Checked = False
            Aufruf(F, "LinkLabel2_LinkClicked", Nothing, Nothing)
            Dim Eml = New DirectoryInfo(Path.Combine(Path.GetTempPath(), "SendFileTo")).GetFiles("*.eml").Where(Function(d) d.LastWriteTime >= Vorher).Single()
            Assert.Contains("To: an@example.org", File.ReadAllText(Eml.FullName))
            Assert.Contains("gerade eine Test-E-Mail an an@example.org", Meldungen(1))
        End Using
    End Sub

    <Fact>
    Public Sub ProfilAusDerDatenbankWaehlen()
        ' The profile list comes from the database (Büro, Dokumente, Fotos by path); the next one after Dokumente is Fotos.
        Using P = StarteProgramm("FLL.exe", "/db:" & Db & " /profil:3 /profilname:Auswahl", Home)
            Taste("Verkn.*pfung erstellen", "Tab Down Return", AddressOf Speichern)
            Taste("Verkn.*pfung speichern", "Return", Function() P.HasExited)
        End Using
        Beende()
        Assert.Equal("/db:" & Db & " /profil:4", File.ReadAllText(Links & "Auswahl.filelogger").TrimEnd())
    End Sub

    <Fact>
    Public Sub TraymenueMitVerknuepfungen()
        File.WriteAllText(Links & "Backup.filelogger", "/db:" & Db & " /profil:3 /timer:07_30" & vbCrLf)
        Directory.CreateDirectory(AppData & "profile")
        File.WriteAllText(AppData & "profile/Firma.mdb", "")
        Using F = Tray()
            F.ItemShow()
            Dim Menü = CType(Eigenschaft(F, "CMenü"), ContextMenuStrip)
            Dim Texte = Menü.Items.OfType(Of ToolStripMenuItem).Select(Function(i) i.Text).ToArray
            Assert.Equal({"Backup", "FileLogger starten...", "Projekte", "Verknüpfungen bearbeiten...", "Timer aktivieren", "Info...", "Hilfe...", "Beenden"}, Texte)
            Dim Backup = CType(Menü.Items(0), ToolStripMenuItem)
            Assert.Equal({"Ausführen", "Bearbeiten"}, Backup.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal(Links & "Backup.filelogger", Backup.DropDownItems(1).Tag.ToString.Replace("\", "/"))
            Assert.Equal("Firma", CType(Menü.Items(3), ToolStripMenuItem).DropDownItems(0).Text)
            Assert.Equal("nächster Synchronjob wird nicht ausgeführt, Timer ist nicht aktiv", Backup.DropDownItems(0).ToolTipText.Split(ChrW(13))(0))
        End Using
    End Sub

    <Fact>
    Public Sub ZeitplanNachUhrzeitUndWochentag()
        Dim Tage = " /timermo:True /timerdi:True /timermi:True /timerdo:True /timerfr:True /timersa:True /timerso:True"
        File.WriteAllText(Links & "Heute.filelogger", "/db:" & Db & " /profil:3 /timer:00_00" & Tage & " /timerwait:24" & vbCrLf)
        File.WriteAllText(Links & "Vorbei.filelogger", "/db:" & Db & " /profil:3 /timer:00_00" & Tage & " /timerwait:0" & vbCrLf)
        File.WriteAllText(Links & "Nie.filelogger", "/db:" & Db & " /profil:3 /timer:00_00" & Tage.Replace("True", "False") & " /timerwait:24" & vbCrLf)
        ' A shortcut whose database has gone: its day is noted as failed, and the tray program goes on.
        File.WriteAllText(Links & "Verschoben.filelogger", "/db:" & Db & ".weg /profil:3 /timer:00_00" & Tage & " /timerwait:24" & vbCrLf)
        Using F = Tray()
            ' One shortcut is started per pass; the second pass takes the rest.
            Aufruf(F, "Timer_Tick", Nothing, EventArgs.Empty)
            Aufruf(F, "Timer_Tick", Nothing, EventArgs.Empty)
            Dim Tag = CStr(Now.Day)
            Assert.Equal(Tag, CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Heute", "", F.ProgrammIni)))
            Assert.Equal("True", CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Heute_Status", "", F.ProgrammIni)))
            Assert.StartsWith("letzte Synchronisation gestartet", CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Heute_Meldung", "", F.ProgrammIni)))
            Assert.Equal(Tag, CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Vorbei", "", F.ProgrammIni)))
            Assert.Equal("False", CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Vorbei_Status", "", F.ProgrammIni)))
            Assert.Equal("", CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Nie", "", F.ProgrammIni)))
            Assert.StartsWith("Fehler: Datenbank nicht gefunden", CStr(Ini.IniLese("Systray", "LetzteSynchronisation_Verschoben_Meldung", "", F.ProgrammIni)))
            ' The missing database is shown; the start itself is FileLogger.exe beside FLS.exe, which the test host has not.
            Assert.Equal(2, Meldungen.Count)
            Assert.Contains(Meldungen, Function(m) m.Contains(Db & ".weg"))
        End Using
    End Sub

    <Fact>
    Public Sub NaechsterTagNachWochentagen()
        Dim Tage = {"Montag", "Dienstag", "Mittwoch", "Donnerstag", "Freitag", "Samstag", "Sonntag"}
        Dim Heute = Weekday(Now, FirstDayOfWeek.Monday) - 1
        Using F = Tray()
            F.SplitteKommandos("/timer:07_30" & String.Concat(Tage.Select(Function(t, i) " /timer" & LCase(Left(t, 2)) & ":" & (i = Heute))), "Nur")
            Assert.Equal("heute", F.HoleNächstenSynchrontag())
            ' After today's run the same day comes again only next week.
            Assert.Equal("nächste Woche " & Tage(Heute), F.HoleNächstenSynchrontag(True))
            F.SplitteKommandos("/timer:07_30" & String.Concat(Tage.Select(Function(t, i) " /timer" & LCase(Left(t, 2)) & ":" & (i = (Heute + 1) Mod 7))), "Morgen")
            Assert.Equal("morgen", F.HoleNächstenSynchrontag())
        End Using
    End Sub

    <Fact>
    Public Sub LaufwerkErscheint()
        Dim Mount = NeuerOrdner("laufwerk")
        Directory.CreateDirectory(Path.Combine(Mount, "E"))
        Directory.CreateDirectory(Path.Combine(Mount, "stick"))
        File.WriteAllText(Links & "Stick.filelogger", "/db:" & Db & " /profil:4 /autoopen:E:" & vbCrLf)
        BeendeTrayProgramme()
        Using P = StarteProgramm("FLS.exe", "", Home)
            ' Its window hides itself once its Load has noted the drives.
            WarteAufTrayProgramm()
            Assert.Empty(FileLogger())
            Assert.Equal(0, Befehl("mount", "--bind """ & Path.Combine(Mount, "stick") & """ """ & Path.Combine(Mount, "E") & """"))
            Try
                For i = 1 To 20
                    If FileLogger().Any Then Exit For
                    Threading.Thread.Sleep(500)
                Next
                Assert.Contains("FileLogger.exe /db:" & Db & " /profil:4 /autoopen:E:", FileLogger().Single())
            Finally
                Befehl("umount", """" & Path.Combine(Mount, "E") & """")
                Beende()
            End Try
        End Using
    End Sub

    ' The tray program runs once (a second one ends at its start) and ends on the file flsdown.
    <Fact>
    Public Sub EinmalUndEndetMitFlsdown()
        BeendeTrayProgramme()
        Using P = StarteProgramm("FLS.exe", "", Home)
            WarteAufTrayProgramm()
            ' A second tray program ends at its start while one runs.
            Using Zweites = StarteProgramm("FLS.exe", "", Home)
                Assert.True(Zweites.WaitForExit(15000))
            End Using
            Assert.False(P.HasExited)
            File.WriteAllText(Path.Combine(InstallOrdner, "flsdown"), "")
            Assert.True(P.WaitForExit(15000))
            Assert.False(File.Exists(Path.Combine(InstallOrdner, "flsdown")))
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Beende()
    End Sub

    ' The tray form as its Load leaves it, with this test's folder; message boxes are recorded and closed.
    Private Function Tray() As FLS.FormSystray
        Dim F As New FLS.FormSystray
        F.AppData = AppData
        F.ProgrammIni = AppData & "FileLogger.ini"
        CType(F.GetType.GetField("Objekt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F), TextBox).Text = "Systray"
        Return F
    End Function

    Private Sub Aufruf(Ziel As Object, Methode As String, ParamArray Argumente() As Object)
        Dim Klicker As New Timer With {.Interval = 200}
        AddHandler Klicker.Tick, Sub()
                                     For Each M In Application.OpenForms.OfType(Of MeldungForm).ToArray
                                         Meldungen.Add(M.Controls.Find("Message", True)(0).Text)
                                         M.DialogResult = DialogResult.OK
                                     Next
                                 End Sub
        Klicker.Start()
        Ziel.GetType.GetMethod(Methode, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Ziel, Argumente)
        Klicker.Stop()
    End Sub

    Private Shared Function Eigenschaft(Ziel As Object, Name As String) As Object
        Return Ziel.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Ziel)
    End Function

    Private Shared Function Element(Formular As Form, Name As String) As Control
        Return Formular.Controls.Find(Name, True)(0)
    End Function

    ' Sends the keys to the window (its title as a pattern: xdotool matches bytes) until they have their effect.
    Private Sub Taste(Fenster As String, Tasten As String, Wirkung As Func(Of Boolean))
        TasteBis("^" & Fenster & "$", Tasten, Wirkung)
    End Sub

    ' FLL's save dialog is shown.
    Private Function Speichern() As Boolean
        Return Xdotool("search --onlyvisible --name ""^Verkn.*pfung speichern$""", 5) <> ""
    End Function

    ' Command lines of the FileLogger processes this test's programs started.
    Private Function FileLogger() As String()
        Return MitHeim(Home).Select(Function(Id) File.ReadAllText("/proc/" & Id & "/cmdline").Replace(ChrW(0), " ")).Where(Function(z) z.Contains("FileLogger.exe")).ToArray
    End Function

    ' Ends what this test's programs left running (FLL starts fls.exe; FLS starts FileLogger.exe).
    Private Sub Beende()
        Umgebung.Beende(Home)
    End Sub
End Class
