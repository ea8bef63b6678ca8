Imports System.IO
Imports System.Net.Sockets
Imports Xunit

' FtpLoader (004) against a private sshd on 127.0.0.1:2222 that each test starts and stops.
Public Class FtpTests

    Const Port As Integer = 2222
    Const Benutzer As String = "fltest"
    Const Passwort As String = "Geheim1"

    ' P1: pattern, recursion, delete after download, dated backups (old day folder removed), result and log.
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
    End Sub

    ' P2: the local tree lands under remotepath.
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

    ' P3: without a password the login dialog asks for it, then the download runs.
    <Fact>
    Public Sub LoginDialog()
        Dim Server = NeuerOrdner("sftplogin")
        Directory.CreateDirectory(Path.Combine(Server, "data"))
        File.WriteAllText(Path.Combine(Server, "data", "a.txt"), "a")
        Dim Lokal = NeuerOrdner("lokal")
        Using New Sshd(Server)
            Using P = StarteAsync("FtpLoader.exe", Replace(Aufruf("download", Lokal), ";password:" & Passwort, "") & ";remotepath:data")
                Tippe("Zugangsdaten", Passwort)
                Assert.True(P.WaitForExit(60000))
            End Using
        End Using
        Assert.Equal("True", Ergebnis())
        Assert.Equal("a", File.ReadAllText(Path.Combine(Lokal, "data", "a.txt")))
    End Sub

    ' P4: HapakUpdater.ini holds the encrypted access; version asked, hapak.zip saved as Downloads/Hapak/hapak_<version>.zip.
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
                    Assert.True(P.WaitForExit(60000))
                End Using
            End Using
        Finally
            File.Delete(Ini)
        End Try
        Assert.Equal("True", Ergebnis())
        Assert.Equal("zip", File.ReadAllText(Path.Combine(Home, "Downloads", "Hapak", "hapak_1.2.zip")))
        Assert.False(Directory.Exists(Path.Combine(Home, "Downloads", "HapakTemp")))
    End Sub

    Private Shared Function Aufruf(Aktion As String, Lokal As String) As String
        Return """host:127.0.0.1;port:" & Port & ";user:" & Benutzer & ";password:" & Passwort & ";action:" & Aktion & ";localpath:" & Lokal & """"
    End Function

    Private Shared Function Ergebnis() As String
        Return File.ReadAllText(Path.Combine(InstallOrdner, "ftploader.result")).Trim(ChrW(&HFEFF), " "c, vbCr, vbLf)
    End Function

    Private Shared Function StarteAsync(Programm As String, Argumente As String, Optional Home As String = Nothing) As Process
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(InstallOrdner, Programm) & """ " & Argumente)
        Info.WorkingDirectory = InstallOrdner
        Info.UseShellExecute = False
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        If Home IsNot Nothing Then Info.EnvironmentVariables("HOME") = Home
        Return Process.Start(Info)
    End Function

    ' Waits for the window, types Text into its focused field and presses Enter.
    Private Shared Sub Tippe(Fenster As String, Text As String)
        Dim Id = Befehl("xdotool", "search --sync --name """ & Fenster & """").Split(ChrW(10))(0).Trim()
        Threading.Thread.Sleep(1000)
        If Text <> "" Then Befehl("xdotool", "windowactivate --sync " & Id & " type --delay 50 """ & Text & """")
        Befehl("xdotool", "windowactivate --sync " & Id & " key Return")
    End Sub

    Private Shared Function Befehl(Programm As String, Argumente As String) As String
        Dim Info As New ProcessStartInfo(Programm, Argumente) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using P = Process.Start(Info)
            Dim Ausgabe = P.StandardOutput.ReadToEnd()
            P.WaitForExit(30000)
            Return Ausgabe
        End Using
    End Function

    ' A private sshd serving SFTP only, starting in Ordner, for the user fltest (made here if missing).
    Private Class Sshd
        Implements IDisposable
        Private ReadOnly Prozess As Process

        Sub New(Ordner As String)
            If Befehl("id", "-u " & Benutzer) = "" Then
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
            For i = 1 To 50
                Try
                    Using New TcpClient("127.0.0.1", Port)
                    End Using
                    Return
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Prozess.Kill()
            Prozess.WaitForExit()
            Prozess.Dispose()
        End Sub
    End Class
End Class
