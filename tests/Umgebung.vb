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
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(InstallOrdner, Programm) & """ " & Argumente)
        Info.WorkingDirectory = InstallOrdner
        Info.UseShellExecute = False
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using P = Process.Start(Info)
            If Not P.WaitForExit(Sekunden * 1000) Then
                P.Kill()
                Throw New TimeoutException(Programm & " " & Argumente)
            End If
            Return P.ExitCode
        End Using
    End Function

    ' Each FileLogger start also starts the tray program (under Mono it can't see one already running by name):
    ' ends the tray programs of the install folder, so that a test of FLS meets only its own.
    Public Sub BeendeTrayProgramme()
        For Each Id In Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit))
            Try
                If File.ReadAllText("/proc/" & Id & "/cmdline").ToLower.Contains(Path.Combine(InstallOrdner, "fls.exe").ToLower) Then Process.GetProcessById(CInt(Id)).Kill()
            Catch ex As Exception
            End Try
        Next
    End Sub
End Module
