Imports System.IO
Imports System.Net.Sockets
Imports Database
Imports Xunit

' FtpLoader (004) and FileLogger's FTP profiles (006) against a private sshd (127.0.0.1:2222) or pyftpdlib
' (127.0.0.1:2121) that each test starts and stops. The project databases are written through Database.Datenbank.
Public Class FtpTests

    Const Port As Integer = 2222
    Const Benutzer As String = "fltest"
    Const Passwort As String = "Geheim1"

    ' Pattern, recursion, delete after download, dated backups (old day folder removed), result and log.
    <Fact>
    Public Sub SftpDownload()
        Dim Server = NeuerOrdner("sftpdl")
        Directory.CreateDirectory(Path.Combine(Server, "data", "sub"))
        File.WriteAllText(Path.Combine(Server, "data", "a.txt"), "a")
        File.WriteAllText(Path.Combine(Server, "data", "b.log"), "b")
        File.WriteAllText(Path.Combine(Server, "data", "sub", "c.txt"), "c")
        File.WriteAllText(Path.Combine(Server, "data", "sub", "d.txt"), "d")
        Dim Lokal = NeuerOrdner("lokal")
        Dim Tag = Now.AddDays(-10)
        Dim Alt = Path.Combine(Lokal, Tag.ToString("yyyy"), Tag.ToString("MM"), Tag.ToString("dd"))
        Directory.CreateDirectory(Alt)
        Dim Heute = Path.Combine(Lokal, Now.ToString("yyyy"), Now.ToString("MM"), Now.ToString("dd"))
        Using New Sshd(Server)
            Assert.Equal(0, Starte("FtpLoader.exe", Aufruf("download", Lokal) & ";remotepath:/data/;pattern:txt,[d.txt];delete:true;backups:3"))
        End Using
        Assert.Equal("True", Ergebnis())
        Assert.Equal("a", File.ReadAllText(Path.Combine(Heute, "data", "a.txt")))
        Assert.Equal("c", File.ReadAllText(Path.Combine(Heute, "data", "sub", "c.txt")))
        Assert.False(File.Exists(Path.Combine(Heute, "data", "sub", "d.txt")))
        Assert.False(File.Exists(Path.Combine(Heute, "data", "b.log")))
        Assert.False(File.Exists(Path.Combine(Server, "data", "a.txt")))
        Assert.False(File.Exists(Path.Combine(Server, "data", "sub", "c.txt")))
        Assert.True(File.Exists(Path.Combine(Server, "data", "sub", "d.txt")))
        Assert.Contains("Download data/sub/c.txt", File.ReadAllText(Path.Combine(Heute, "ftploader.log")))
        Assert.False(Directory.Exists(Alt))
        ' A file that never downloads (no read right for the user) ends the download as failed after a few tries.
        File.WriteAllText(Path.Combine(Server, "data", "x.txt"), "x")
        Using New Sshd(Server)
            Befehl("chmod", "000 " & Path.Combine(Server, "data", "x.txt"))
            Starte("FtpLoader.exe", Aufruf("download", Lokal) & ";remotepath:/data/;pattern:x.txt")
        End Using
        Assert.Equal("False", Ergebnis())
    End Sub

    ' The local tree lands under remotepath.
    <Fact>
    Public Sub SftpUpload()
        Dim Server = NeuerOrdner("sftpup")
        Dim Lokal = NeuerOrdner("hoch")
        Directory.CreateDirectory(Path.Combine(Lokal, "sub"))
        File.WriteAllText(Path.Combine(Lokal, "x1.txt"), "x1")
        File.WriteAllText(Path.Combine(Lokal, "sub", "x2.txt"), "x2")
        Using New Sshd(Server)
            Assert.Equal(0, Starte("FtpLoader.exe", Aufruf("upload", Lokal) & ";remotepath:ziel/neu"))
        End Using
        Assert.Equal("True", Ergebnis())
        Assert.Equal("x1", File.ReadAllText(Path.Combine(Server, "ziel", "neu", "x1.txt")))
        Assert.Equal("x2", File.ReadAllText(Path.Combine(Server, "ziel", "neu", "sub", "x2.txt")))
    End Sub

    ' Without a password the login dialog asks for it, then the download runs.
    <Fact>
    Public Sub LoginDialog()
        Dim Server = NeuerOrdner("sftplogin")
        Directory.CreateDirectory(Path.Combine(Server, "data"))
        File.WriteAllText(Path.Combine(Server, "data", "a.txt"), "a")
        Dim Lokal = NeuerOrdner("lokal")
        Using New Sshd(Server)
            Using P = StarteAsync("FtpLoader.exe", Replace(Aufruf("download", Lokal), ";password:" & Passwort, "") & ";remotepath:data")
                Tippe("Zugangsdaten", Passwort)
                Assert.True(Beendet(P))
            End Using
        End Using
        Assert.Equal("True", Ergebnis())
        Assert.Equal("a", File.ReadAllText(Path.Combine(Lokal, "data", "a.txt")))
    End Sub

    ' HapakUpdater.ini holds the encrypted access; version asked, hapak.zip saved as Downloads/Hapak/hapak_<version>.zip.
    <Fact>
    Public Sub HapakUpdater()
        Dim Server = NeuerOrdner("hapak")
        Directory.CreateDirectory(Path.Combine(Server, "1.2"))
        File.WriteAllText(Path.Combine(Server, "1.2", "hapak.zip"), "zip")
        Dim Home = NeuerOrdner("home")
        Dim Ini = Path.Combine(InstallOrdner, "HapakUpdater.ini")
        File.WriteAllText(Ini, Dallemex.MyStrings.Verschlüsseln("", ";host:127.0.0.1 ;port:" & Port & " ;user:" & Benutzer & " ;password:" & Passwort))
        Try
            Using New Sshd(Server)
                Using P = StarteAsync("FtpLoader.exe", "", Home)
                    Tippe("Hapak herunterladen", "1.2")
                    Tippe("Datei speichern unter", "")
                    Assert.True(Beendet(P))
                End Using
            End Using
        Finally
            File.Delete(Ini)
        End Try
        Assert.Equal("True", Ergebnis())
        Assert.Equal("zip", File.ReadAllText(Path.Combine(Home, "Downloads", "Hapak", "hapak_1.2.zip")))
        Assert.False(Directory.Exists(Path.Combine(Home, "Downloads", "HapakTemp")))
    End Sub

    ' An FTP upload profile uploads new and changed files, deletes on the server what is gone locally,
    ' and a further compare finds nothing.
    <Fact>
    Public Sub FtpUploadProfil()
        Dim Server = NeuerOrdner("ftpup")
        Dim Lokal = NeuerOrdner("quelle")
        Directory.CreateDirectory(Path.Combine(Lokal, "sub"))
        File.WriteAllText(Path.Combine(Lokal, "eins.txt"), "eins")
        File.WriteAllText(Path.Combine(Lokal, "sub", "zwei.txt"), "zwei")
        Dim Home = NeuerOrdner("home")
        Dim Db = Projekt(3, Lokal, "ziel/", False, 2121, "fl", "pw")
        Using New Ftpd(Server)
            Assert.Equal({"lade hoch"}, Abgleich(Db, Home, 2).Distinct())
            Assert.Equal("zwei", File.ReadAllText(Path.Combine(Server, "ziel", "sub", "zwei.txt")))
            File.Delete(Path.Combine(Lokal, "eins.txt"))
            File.WriteAllText(Path.Combine(Lokal, "sub", "zwei.txt"), "zwei neu")
            Assert.Equal({"lade hoch", "lösche"}, Abgleich(Db, Home, 2))
            Assert.Empty(Abgleich(Db, Home, 0))
        End Using
        Assert.False(File.Exists(Path.Combine(Server, "ziel", "eins.txt")))
        Assert.Equal("zwei neu", File.ReadAllText(Path.Combine(Server, "ziel", "sub", "zwei.txt")))
    End Sub

    ' With ftp_packen, ftp_zippen and ftp_setdate Original: each folder's files go up as file.zip, compressed to
    ' file.zip.gz by gzip.exe, with the unpack script, which
    ' the project URL (php on 127.0.0.1:8093 over the FTP folder) unpacks; the files keep their dates, nothing else stays.
    <Fact>
    Public Sub FtpUploadGepackt()
        Dim Server = NeuerOrdner("ftppack")
        Dim Lokal = NeuerOrdner("quelle")
        Directory.CreateDirectory(Path.Combine(Lokal, "sub"))
        File.WriteAllText(Path.Combine(Lokal, "eins.txt"), "eins")
        File.WriteAllText(Path.Combine(Lokal, "sub", "zwei.txt"), "zwei")
        File.SetLastWriteTime(Path.Combine(Lokal, "eins.txt"), #3/4/2025 5:06:00 AM#)
        Dim Home = NeuerOrdner("home")
        Dim Db = Projekt(3, Lokal, "ziel/", False, 2121, "fl", "pw")
        Assert.True(Datenbank.DBO())
        Assert.True(Datenbank.DBE("UPDATE profile SET ftp_packen=-1, ftp_zippen=-1, ftp_setdate=1, projekturl='http://127.0.0.1:8093/' WHERE profil_id=3", False, False))
        Datenbank.DBC()
        Dim Php = Process.Start(New ProcessStartInfo("php", "-S 127.0.0.1:8093 -t " & Server) With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            Warte(8093)
            Using New Ftpd(Server)
                Assert.Equal({"lade hoch"}, Abgleich(Db, Home, 2).Distinct())
                Assert.Empty(Abgleich(Db, Home, 0))
            End Using
        Finally
            Php.Kill()
        End Try
        Assert.Contains("GET /ziel/sub/entpacken", Php.StandardError.ReadToEnd())
        Assert.True(File.Exists(Path.Combine(Home, ".config", "FileLogger", "Temp", "file.zip.gz")))
        Assert.Equal({"eins.txt"}, Directory.GetFiles(Path.Combine(Server, "ziel")).Select(Function(d) Path.GetFileName(d)))
        Assert.Equal("zwei", File.ReadAllText(Path.Combine(Server, "ziel", "sub", "zwei.txt")))
        Assert.Equal(#3/4/2025#, File.GetLastWriteTime(Path.Combine(Server, "ziel", "eins.txt")).Date)
    End Sub

    ' ProfilForm's connection test (OK with "Dateien pro Ordner als Paket senden" asks whether to test): in the properties
    ' of an FTP profile the stored wrong password gets "Login nicht möglich"; the right one typed in its place uploads the
    ' unpack test, which the project URL (php over the FTP folder) runs: "Das Entpacken war erfolgreich".
    <Fact>
    Public Sub ProfilFormVerbindungstest()
        Dim Server = NeuerOrdner("ftptest")
        Dim Home = NeuerOrdner("home")
        Dim Db = Projekt(3, NeuerOrdner("quelle"), "ziel/", False, 2121, "fl", "falsch")
        Assert.True(Datenbank.DBO())
        Assert.True(Datenbank.DBE("UPDATE profile SET ftp_packen=-1, projekturl='http://127.0.0.1:8093/' WHERE profil_id=3", False, False))
        Assert.True(Datenbank.DBE("UPDATE _projekt SET letztesProfil=3", False, False))
        Datenbank.DBC()
        ' The project of the ini opens with its last profile selected (a command line must name a profile to run);
        ' the update check asks this machine.
        Directory.CreateDirectory(Path.Combine(Home, ".config", "FileLogger"))
        File.WriteAllText(Path.Combine(Home, ".config", "FileLogger", "FileLogger.ini"), "[Standard]" & vbLf & "Projektdatenbank=" & Db & vbLf & "UpdateUrl=http://127.0.0.1:2597/update.lst" & vbLf)
        Dim Php = Process.Start(New ProcessStartInfo("php", "-S 127.0.0.1:8093 -t " & Server) With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            Warte(8093)
            Using Ftp As New Ftpd(Server), P = StarteAsync("FileLogger.exe", "", Home)
                Try
                    ' The first start's update question, then Bearbeiten > Eigenschaften, OK and Ja to the test.
                    Tippe("LiveUpdate", "")
                    Dim Fenster = SucheFenster("FileLogger - Projekt")
                    WarteAufTrayProgramm()
                    Menü(Fenster, "key alt+b", "key e")
                    Tippe("^Profileinstellungen$", "")
                    Tippe("^FileLogger  Frage$", "")
                    Assert.NotEqual("", SucheFenster("^Login nicht m"))
                    Tippe("^FileLogger  Fehler$", "")
                    ' The right password typed over the wrong one (the field right of its label).
                    Dim Passwort = Xdotool("search --onlyvisible --name ""^Passwort:$""").Split(ChrW(10))(0).Trim()
                    Xdotool("mousemove --window " & Passwort & " 184 12 click 1 key Home shift+End type pw")
                    Tippe("^Profileinstellungen$", "")
                    Tippe("^FileLogger  Frage$", "")
                    Assert.NotEqual("", SucheFenster("^Das Entpacken war erfolgreich$"))
                Finally
                    If Not P.HasExited Then P.Kill()
                End Try
            End Using
        Finally
            Php.Kill()
        End Try
    End Sub

    ' An SFTP sync profile carries new and changed files both ways, then finds nothing more.
    <Fact>
    Public Sub FtpSynchronisationProfil()
        Dim Server = NeuerOrdner("ftpsync")
        Directory.CreateDirectory(Path.Combine(Server, "data"))
        File.WriteAllText(Path.Combine(Server, "data", "r.txt"), "r")
        Dim Lokal = NeuerOrdner("lokal")
        File.WriteAllText(Path.Combine(Lokal, "l.txt"), "l")
        Dim Home = NeuerOrdner("home")
        Dim Db = Projekt(4, Lokal, "data/", True, Port, Benutzer, Passwort)
        Using New Sshd(Server)
            Assert.Equal({"lade herunter", "lade hoch"}, Abgleich(Db, Home, 2).OrderBy(Function(x) x))
            Assert.Empty(Abgleich(Db, Home, 0))
            File.WriteAllText(Path.Combine(Lokal, "l.txt"), "l neu")
            File.SetLastWriteTime(Path.Combine(Lokal, "l.txt"), Now.AddMinutes(-2))
            File.WriteAllText(Path.Combine(Server, "data", "r.txt"), "r neu")
            File.SetLastWriteTime(Path.Combine(Server, "data", "r.txt"), Now.AddMinutes(-3))
            Assert.Equal({"lade herunter", "lade hoch"}, Abgleich(Db, Home, 2).OrderBy(Function(x) x))
            Assert.Empty(Abgleich(Db, Home, 0))
        End Using
        Assert.Equal("l neu", File.ReadAllText(Path.Combine(Server, "data", "l.txt")))
        Assert.Equal("r neu", File.ReadAllText(Path.Combine(Lokal, "r.txt")))
    End Sub

    ' An FTP download profile (plain FTP: sftp off) fetches the server's tree and deletes locally what the server no longer has.
    <Fact>
    Public Sub FtpDownloadProfil()
        Dim Server = NeuerOrdner("ftpdown")
        Directory.CreateDirectory(Path.Combine(Server, "data", "sub"))
        File.WriteAllText(Path.Combine(Server, "data", "a.txt"), "a")
        File.WriteAllText(Path.Combine(Server, "data", "sub", "c.txt"), "c")
        Dim Lokal = NeuerOrdner("lokal")
        Dim Home = NeuerOrdner("home")
        Dim Db = Projekt(5, Lokal, "data/", False, 2121, "fl", "pw")
        Using New Ftpd(Server)
            Assert.Equal({"lade herunter"}, Abgleich(Db, Home, 2).Distinct())
            Assert.Equal("c", File.ReadAllText(Path.Combine(Lokal, "sub", "c.txt")))
            File.Delete(Path.Combine(Server, "data", "a.txt"))
            Assert.Equal({"lösche"}, Abgleich(Db, Home, 1))
            Assert.Empty(Abgleich(Db, Home, 0))
        End Using
        Assert.False(File.Exists(Path.Combine(Lokal, "a.txt")))
    End Sub

    ' A project database from the template with one FTP group and one profile (id 3) of type Typ under it.
    Private Shared Function Projekt(Typ As Integer, Lokal As String, Remote As String, Sftp As Boolean, ServerPort As Integer, User As String, Pw As String) As String
        Dim Db = Path.Combine(NeuerOrdner("projekt"), "projekt.mdb")
        File.Copy(Path.Combine(InstallOrdner, "ressource.mdb"), Db)
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        ' The password as ProfilForm stores it, encrypted with FileLogger's myGUID (006 Deklarationen.vb).
        Dim Verschluesselt = Dallemex.MyStrings.Verschlüsseln("5c7b103a-f4d8-4904-8b12-ed22caf9d349", Pw)
        Assert.True(Datenbank.DBE("INSERT INTO profile (profil_id, parent_id, profil, profil_path, gruppe, synchrontyp) VALUES (2, 1, 'FTP', '1.2', -1, " & Typ & ")", False, False))
        Assert.True(Datenbank.DBE("INSERT INTO profile (profil_id, parent_id, profil, profil_path, gruppe, synchrontyp, quellordner, zielordner, zielordner_original, rekursiv, " &
            "ftp_host, ftp_user, ftp_passwort, ftp_port, ftp_timeout, ftp_connectmode, ftp_transfertyp, sftp, ftp_loeschen) VALUES (3, 2, 'Profil', '1.2.3', 0, " & Typ & ", '" &
            Lokal & "/', '" & Remote & "', '" & Remote & "', -1, '127.0.0.1', '" & User & "', '" & Verschluesselt & "', '" & ServerPort & "', '15', 1, 2, " & If(Sftp, -1, 0) & ", -1)", False, False))
        Datenbank.DBC()
        Return Db
    End Function

    ' One unattended run of the profile (compare, then transfer); returns the transfer lines of its log.
    Private Shared Function Abgleich(Db As String, Home As String, Erwartet As Integer) As String()
        Dim Logfiles = Path.Combine(Home, ".config", "FileLogger", "Logfiles")
        If Directory.Exists(Logfiles) Then Directory.Delete(Logfiles, True)
        Using P = StarteAsync("FileLogger.exe", "/db:" & Db & " /profil:3 /autostart", Home)
            Assert.True(Beendet(P))
        End Using
        Dim Zeilen = File.ReadAllLines(Directory.GetFiles(Logfiles, "2*.log").Single()).Select(Function(z) z.Trim()).Where(Function(z) z.StartsWith("lade ") Or z.StartsWith("lösche "))
        Assert.Equal(Erwartet, Zeilen.Count())
        Return Zeilen.Select(Function(z) String.Join(" ", z.Split(" "c).Take(If(z.StartsWith("lade "), 2, 1)))).ToArray()
    End Function

    Private Shared Function Aufruf(Aktion As String, Lokal As String) As String
        Return """host:127.0.0.1;port:" & Port & ";user:" & Benutzer & ";password:" & Passwort & ";action:" & Aktion & ";localpath:" & Lokal & """"
    End Function

    Private Shared Function Ergebnis() As String
        Return File.ReadAllText(Path.Combine(InstallOrdner, "ftploader.result")).Trim(ChrW(&HFEFF), " "c, vbCr, vbLf)
    End Function

    Private Shared Function StarteAsync(Programm As String, Argumente As String, Optional Home As String = Nothing) As Process
        BeendeTrayProgramme("")
        Return StarteProgramm(Programm, Argumente, Home)
    End Function

    ' Waits up to a minute for the program's end; one still running then is stopped.
    Private Shared Function Beendet(P As Process) As Boolean
        If P.WaitForExit(60000) Then Return True
        P.Kill()
        Return False
    End Function

    ' Waits for the window, types Text into its focused field and presses Enter (until the window is no longer the active one).
    Private Shared Sub Tippe(Fenster As String, Text As String)
        Dim Id = SucheFenster(Fenster, 90)
        If Text <> "" Then Xdotool("windowactivate --sync " & Id & " type --delay 50 """ & Text & """")
        TasteBis(Fenster, "Return", Function() Xdotool("getactivewindow").Trim() <> Id)
    End Sub

    ' Waits until a server listens on the port.
    Private Shared Sub Warte(ServerPort As Integer)
        For i = 1 To 50
            Try
                Using New TcpClient("127.0.0.1", ServerPort)
                End Using
                Return
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ' pyftpdlib on 127.0.0.1:2121 serving Ordner for the user fl.
    Private Class Ftpd
        Implements IDisposable
        Private ReadOnly Prozess As Process

        Sub New(Ordner As String)
            Prozess = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 2121 -w -d " & Ordner & " -u fl -P pw") With {.UseShellExecute = False, .RedirectStandardError = True})
            Warte(2121)
            If Prozess.HasExited Then Throw New InvalidOperationException("pyftpdlib did not start (port 2121 in use?)")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not Prozess.HasExited Then Prozess.Kill()
            Prozess.WaitForExit()
            Prozess.Dispose()
        End Sub
    End Class

    ' A private sshd serving SFTP only, starting in Ordner, for the user fltest (made here if missing).
    Private Class Sshd
        Implements IDisposable
        Private ReadOnly Prozess As Process

        Sub New(Ordner As String)
            If Werkzeug("id -u " & Benutzer) = "" Then
                Befehl("useradd", "-M -d /nonexistent -s /bin/sh " & Benutzer)
            End If
            Befehl("sh", "-c ""echo " & Benutzer & ":" & Passwort & " | chpasswd""")
            Directory.CreateDirectory("/run/sshd")
            Befehl("chmod", "-R 777 " & Ordner)
            Dim Konfig = NeuerOrdner("sshd")
            Befehl("ssh-keygen", "-q -t ed25519 -N """" -f " & Path.Combine(Konfig, "key"))
            File.WriteAllText(Path.Combine(Konfig, "sshd_config"), String.Join(vbLf,
                "ListenAddress 127.0.0.1", "Port " & Port, "HostKey " & Path.Combine(Konfig, "key"),
                "PidFile " & Path.Combine(Konfig, "pid"), "UsePAM no", "PasswordAuthentication yes",
                "AllowUsers " & Benutzer, "ForceCommand internal-sftp -d " & Ordner, "Subsystem sftp internal-sftp", ""))
            Prozess = Process.Start(New ProcessStartInfo("/usr/sbin/sshd", "-D -e -f " & Path.Combine(Konfig, "sshd_config")) With {.UseShellExecute = False})
            Warte(Port)
            If Prozess.HasExited Then Throw New InvalidOperationException("sshd did not start (port " & Port & " in use?)")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not Prozess.HasExited Then Prozess.Kill()
            Prozess.WaitForExit()
            Prozess.Dispose()
        End Sub
    End Class
End Class
