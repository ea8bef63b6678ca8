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

    ' Waits until Bedingung holds (or P, where given, has ended).
    Public Function Warte(Bedingung As Func(Of Boolean), Optional Sekunden As Integer = 15, Optional P As Process = Nothing) As Boolean
        Dim Ende = Now.AddSeconds(Sekunden)
        Do Until Bedingung() OrElse Now > Ende OrElse (P IsNot Nothing AndAlso P.HasExited)
            Threading.Thread.Sleep(100)
        Loop
        Return Bedingung()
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
        Dim Info As New ProcessStartInfo("timeout", Sekunden & " xdotool " & Argumente) With {.UseShellExecute = False, .RedirectStandardOutput = True}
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

    ' Each FileLogger start also starts the tray program (under Mono it can't see one already running by name):
    ' ends the tray programs of the install folder, so that a test of FLS meets only its own. With Programm = "",
    ' every program of the install folder that an earlier test left open ends (its windows would take the keys).
    Public Sub BeendeTrayProgramme(Optional Programm As String = "fls.exe")
        For Each Id In Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit))
            Try
                If File.ReadAllText("/proc/" & Id & "/cmdline").ToLower.Contains(Path.Combine(InstallOrdner, Programm).ToLower) Then Process.GetProcessById(CInt(Id)).Kill()
            Catch ex As Exception
            End Try
        Next
    End Sub
End Module
