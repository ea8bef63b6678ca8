Imports System.IO
Imports Xunit

' Mono's WinForms serves one thread at a time, and the programs' shared forms are process-wide: no test runs beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Shared by the tests: where the programs are installed, and how to start one as its users do.
Public Module Umgebung

    Public ReadOnly Property InstallOrdner As String
        Get
            Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "install"))
        End Get
    End Property

    ' A fresh folder for one test's files.
    Public Function NeuerOrdner(Name As String) As String
        Dim Ordner = Path.Combine(Path.GetTempPath(), "fltest", Name & "_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Ordner)
        Return Ordner
    End Function

    ' Starts Programm (a file in the install folder) under mono in the install folder and waits for its end.
    Public Function Starte(Programm As String, Argumente As String, Optional Sekunden As Integer = 60) As Integer
        Using P = StarteProgramm(Programm, Argumente)
            If Not P.WaitForExit(Sekunden * 1000) Then
                P.Kill()
                Throw New TimeoutException(Programm & " " & Argumente)
            End If
            Return P.ExitCode
        End Using
    End Function

    ' Starts Programm from the install folder as Starte does, with Home as its HOME where given (ini, logs, Mono registry), and returns it.
    Public Function StarteProgramm(Programm As String, Argumente As String, Optional Home As String = Nothing) As Process
        ' Mono's WinForms sends the test process's own window changes (forms of earlier tests closed or hidden, e.g. the
        ' Status form) to the display only when its queue runs: run it, else such a window stays there, keeps the focus
        ' from the program's windows and takes the keys meant for them.
        Windows.Forms.Application.DoEvents()
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(InstallOrdner, Programm) & """ " & Argumente)
        Info.WorkingDirectory = InstallOrdner
        Info.UseShellExecute = False
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        If Home IsNot Nothing Then
            Info.EnvironmentVariables("HOME") = Home
            Info.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
        End If
        Return Process.Start(Info)
    End Function

    ' Waits until Bedingung holds (or P, where given, has ended); whether it held.
    Public Function Warte(Bedingung As Func(Of Boolean), Optional Sekunden As Integer = 15, Optional P As Process = Nothing) As Boolean
        Dim Ende = Now.AddSeconds(Sekunden)
        Do
            If Bedingung() Then Return True
            If Now > Ende OrElse (P IsNot Nothing AndAlso P.HasExited) Then Return Bedingung()
            Threading.Thread.Sleep(100)
        Loop
    End Function

    ' Runs a command and waits for it (30 s at most); its exit code.
    Public Function Befehl(Programm As String, Argumente As String) As Integer
        Using P = Process.Start(New ProcessStartInfo(Programm, Argumente) With {.UseShellExecute = False})
            P.WaitForExit(30000)
            Return P.ExitCode
        End Using
    End Function

    ' xdotool (Sekunden at most); its output.
    Public Function Xdotool(Argumente As String, Optional Sekunden As Integer = 30) As String
        Return Werkzeug("xdotool " & Argumente, Sekunden)
    End Function

    ' A command line (Sekunden at most); its output.
    Public Function Werkzeug(Befehl As String, Optional Sekunden As Integer = 30) As String
        Dim Info As New ProcessStartInfo("timeout", Sekunden & " " & Befehl) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using P = Process.Start(Info)
            Dim Ausgabe = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Return Ausgabe
        End Using
    End Function

    ' A local server (python3 with its module, e.g. "-m aiosmtpd -n -l 127.0.0.1:<Port>"): stdout and stderr go to Ausgabe;
    ' returns once the server takes connections on Port.
    Public Function StarteServer(Argumente As String, Port As Integer, Ausgabe As System.Text.StringBuilder) As Process
        Dim Info As New ProcessStartInfo(If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3"), "-u " & Argumente)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Info.RedirectStandardError = True
        Info.WorkingDirectory = Path.GetTempPath()
        Dim P = Process.Start(Info)
        Dim Anhängen As DataReceivedEventHandler = Sub(s, e)
                                                       SyncLock Ausgabe
                                                           Ausgabe.AppendLine(e.Data)
                                                       End SyncLock
                                                   End Sub
        AddHandler P.OutputDataReceived, Anhängen
        AddHandler P.ErrorDataReceived, Anhängen
        P.BeginOutputReadLine()
        P.BeginErrorReadLine()
        Dim Ende = Now.AddSeconds(10)
        Do
            Try
                Using C As New Net.Sockets.TcpClient("127.0.0.1", Port)
                    Return P
                End Using
            Catch ex As Net.Sockets.SocketException
                If Now > Ende Then P.Kill() : Throw
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Function

    ' What a server wrote so far.
    Public Function Text(Ausgabe As System.Text.StringBuilder) As String
        SyncLock Ausgabe
            Return Ausgabe.ToString()
        End SyncLock
    End Function

    ' Ends the tray programs of the install folder (with Programm = "", every program of the install folder that an
    ' earlier test left open) and waits for their end: a FileLogger or FLS still running makes the next one end at its
    ' start, and its windows would take the keys.
    Public Sub BeendeTrayProgramme(Optional Programm As String = "fls.exe")
        Beende(Laufende(Programm))
    End Sub

    ' The processes that run Programm (the start of a file name) of the install folder.
    Public Function Laufende(Programm As String) As Integer()
        Return Prozesse(Function(Id) File.ReadAllText("/proc/" & Id & "/cmdline").ToLower.Contains(Path.Combine(InstallOrdner, Programm).ToLower))
    End Function

    ' Ends every program that runs with Heim as its home (the program a test started, and what it started) and waits for their end.
    Public Sub Beende(Heim As String)
        Beende(MitHeim(Heim))
    End Sub

    ' The processes with Heim as their home.
    Public Function MitHeim(Heim As String) As Integer()
        Return Prozesse(Function(Id) File.ReadAllText("/proc/" & Id & "/environ").Contains("HOME=" & Heim & ChrW(0)))
    End Function

    ' The processes (this one left out) for which Gesucht holds.
    Private Function Prozesse(Gesucht As Func(Of Integer, Boolean)) As Integer()
        Dim Liste As New List(Of Integer)
        For Each Ordner In Directory.GetDirectories("/proc")
            Dim Id As Integer
            If Integer.TryParse(Path.GetFileName(Ordner), Id) AndAlso Id <> Process.GetCurrentProcess.Id Then
                Try
                    If Gesucht(Id) Then Liste.Add(Id)
                Catch ex As Exception
                End Try
            End If
        Next
        Return Liste.ToArray
    End Function

    ' Kills the processes and waits until each has ended.
    Private Sub Beende(Ids As Integer())
        For Each Id In Ids
            Try
                Process.GetProcessById(Id).Kill()
            Catch ex As Exception
            End Try
        Next
        Assert.True(Warte(Function() Not Ids.Any(AddressOf Läuft)))
    End Sub

    ' FileLogger starts the tray program FLS, whose window shows itself at its start and takes the focus until it hides
    ' itself (when activated): waits until it is hidden, as keys sent meanwhile would be lost. Hidden is the state the
    ' window manager gives it (WM_STATE) once shown: before, the window has none. Windows starts it with the focus; Mono
    ' shows it without at times, when another window takes the focus first: after five seconds it is activated, as a
    ' user's click would.
    Public Sub WarteAufTrayProgramm()
        Dim Aktivieren = Now.AddSeconds(5)
        Assert.True(Warte(Function()
                              Dim Id = Xdotool("search --name ""^FileLogger Systray$""").Split(ChrW(10))(0).Trim()
                              If Id = "" Then Return False
                              Dim Zustand = Werkzeug("xprop -id " & Id & " WM_STATE")
                              If Zustand.Contains("Normal") AndAlso Now > Aktivieren Then Xdotool("windowactivate " & Id)
                              Return Zustand.Contains("Withdrawn")
                          End Function, 60), "FLS: " & Laufende("fls.exe").Length & " " & Xdotool("search --onlyvisible --name . getwindowname %@").Replace(vbLf, " | "))
    End Sub

    ' The first visible window (or control: Mono names each by its text) whose name matches Muster (a pattern), waited
    ' for up to Sekunden; "" when none shows. Polled, as xdotool's own wait ends with an error when a window it looks at
    ' is destroyed meanwhile.
    Public Function SucheFenster(Muster As String, Optional Sekunden As Integer = 60) As String
        Dim Id = ""
        Warte(Function()
                  Id = Xdotool("search --onlyvisible --name """ & Muster & """", 5).Split(ChrW(10))(0).Trim()
                  Return Id <> ""
              End Function, Sekunden)
        Return Id
    End Function

    ' Sends the keys to the visible window whose title matches Titel (a pattern) until Wirkung holds: Mono loses keys that
    ' reach a dialog in the moment it is shown, so keys without their effect within five seconds are sent again.
    Public Sub TasteBis(Titel As String, Tasten As String, Wirkung As Func(Of Boolean))
        For Versuch = 1 To 5
            Dim Id = SucheFenster(Titel, If(Versuch = 1, 60, 5))
            If Id <> "" Then Xdotool("windowactivate --sync " & Id & " key --delay 150 " & Tasten)
            If Warte(Wirkung, 5) Then Return
        Next
        Assert.True(Wirkung(), Titel)
    End Sub

    ' Whether the process runs (a zombie has an empty command line).
    Private Function Läuft(Id As Integer) As Boolean
        Try
            Return File.ReadAllText("/proc/" & Id & "/cmdline") <> ""
        Catch ex As IOException
            Return False
        End Try
    End Function

    ' The drop-down menus shown: Mono shows each as a window of its own at the top level, without a name.
    Public Function Menüs() As String()
        Return Xdotool("search --onlyvisible --maxdepth 1 --name ""^$""").Split(ChrW(10)).Select(Function(z) z.Trim()).Where(Function(z) z <> "").ToArray
    End Function

    ' Drives a menu of the window Id through xdotool commands: each but the last opens one more drop-down, which is waited
    ' for until Mono shows a new one (sent again when none shows: Mono loses the first keys a window gets at times); the
    ' last one chooses. The pointer first leaves the way (a tooltip under it is a window like a drop-down).
    Public Sub Menü(Id As String, ParamArray Schritte() As String)
        Xdotool("windowactivate --sync " & Id & " mousemove 1270 1010")
        For i = 0 To Schritte.Length - 2
            Dim Vorher = Menüs()
            Dim Geöffnet = Function() Menüs().Except(Vorher).Any()
            For Versuch = 1 To 3
                Xdotool(Schritte(i))
                If Warte(Geöffnet, 5) Then Exit For
            Next
            Assert.True(Geöffnet(), Schritte(i) & ": " & Xdotool("search --onlyvisible --name . getwindowname %@").Replace(vbLf, " | "))
        Next
        Xdotool(Schritte.Last())
    End Sub
End Module
