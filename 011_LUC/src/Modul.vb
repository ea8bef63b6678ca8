' Waits until no process named liveupdate or dbw is running, then moves every file from
' "LiveUpdate Fehler", or otherwise from "LiveUpdateDateien", to the same relative path under the
' current directory. A command line starting with "kill|" names a file: its program is killed and
' the file deleted first. A command line that names an existing file is started at the end.
' Prozessname supplies the process names for both the wait and ProcessKill, and Aufräumen removes
' the emptied error folders afterwards.
Imports System.IO
Imports System.Windows.Forms
Module Modul
    Sub doevent()
        Application.DoEvents()
    End Sub
    Sub Main()
        Dim Fehlversuche As Long
        Dim cmd As String = Command()
Wiederholen:
        Do
        Dim UpdateLäuft As Boolean = False
        doevent()
        For Each i As Process In Process.GetProcesses
            If LCase(Prozessname(i)) = LCase("liveupdate") Then UpdateLäuft = True
        Next

        For Each i As Process In Process.GetProcesses
            If LCase(Prozessname(i)) = LCase("dbw") Then UpdateLäuft = True
        Next
        ' There is no pause here: Continue Do rescans all processes right away, with only one
        ' DoEvents call between rounds.
        If UpdateLäuft = True Then Continue Do
        Dim Datei As String = ""
        Dim Ordner As String = ""
        If Directory.Exists("LiveUpdate Fehler") Then
            Ordner = "LiveUpdate Fehler"
        ElseIf Directory.Exists("LiveUpdateDateien") Then
            Ordner = "LiveUpdateDateien"
        End If
        ' For example, "kill|C:\x\a.exe" kills every process named "a" and then deletes
        ' C:\x\a.exe. The loop retries every 200 ms until the delete succeeds.
        If LCase(cmd).StartsWith("kill|") Then
            cmd = Replace(cmd, "kill|", "")
            cmd = Replace(cmd, "KILL|", "")
            cmd = Replace(cmd, "Kill|", "")
            Dim killFehler As Long = 0
            Do While File.Exists(cmd)
                Try
                    ProcessKill(Path.GetFileNameWithoutExtension(cmd))
                    File.Delete(cmd)
                    Application.DoEvents()
                Catch ex As Exception
                    killFehler = killFehler + 1
                    If killFehler > 10 Then
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Fehler")
                        ' cmd names the file to delete, not a program to start.
                        cmd = ""
                        Exit Do
                    End If
                    ' A killed program may hold its file for a moment.
                    Threading.Thread.Sleep(200)
                End Try
            Loop
        End If
        If Ordner <> "" Then
            For Each dat As String In Directory.GetFiles(Ordner, "*.*", SearchOption.AllDirectories)
                ' Both folder names plus a separator are 18 characters long, so
                ' "LiveUpdateDateien\bin\a.dll" becomes "bin\a.dll".
                Datei = dat.Substring(18)
                ' An empty directory name means the file belongs at the top level, so no folder is
                ' created for it.
                If Not Directory.Exists(Path.GetDirectoryName(Datei)) And Not Path.GetDirectoryName(Datei) = "" Then Directory.CreateDirectory(Path.GetDirectoryName(Datei))
                Try
                    ' The source is deleted only after the copy succeeds, so a failed file is
                    ' still there for the retry. Its attributes are cleared first so that a
                    ' read-only source can be deleted.
                    FileCopy(dat, Datei)
                    SetAttr(dat, FileAttribute.Normal)
                    Kill(dat)
                Catch ex As Exception
                    Fehlversuche = Fehlversuche + 1
                    If Fehlversuche <= 10 Then
                        For i As Long = 1 To 20
                            doevent()
                        Next
                        ' Restarts the whole loop, including the process wait. Fehlversuche counts failures
                        ' across the whole run, so after 10 retries each further failure shows a
                        ' message and moves on.
                        GoTo Wiederholen
                    Else
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Fehler")
                    End If
                End Try
            Next
            Aufräumen()
        End If
        Exit Do
    Loop
    ' After a kill| command, cmd is either the deleted file or empty, so only a plain path reaches
    ' Shell.
    If File.Exists(cmd) Then
        Try
            Directory.Delete("LiveUpdateDateien", True)
        Catch ex As Exception

        End Try
        Shell(cmd, AppWinStyle.NormalFocus)
    End If
    End
    End Sub
    Sub Aufräumen()
        On Error Resume Next
        Dim al As New ArrayList
        ' Sorted paths are walked backwards so that subfolders come before their parents. RmDir
        ' removes only empty folders, and On Error Resume Next skips any folder that still holds
        ' files.
        For Each s As String In Directory.GetDirectories("LiveUpdate Fehler", "*.*", SearchOption.AllDirectories)
            al.Add(s)
        Next
        al.Sort()
        For i As Integer = al.Count - 1 To 0 Step -1
            RmDir(al.Item(i).ToString)
        Next
        RmDir("LiveUpdate Fehler")
    End Sub
    Public Sub ProcessKill(ByVal ProcessName As String)
        Dim i As Long = 0
        For Each Process As Process In Process.GetProcesses
            If LCase(Prozessname(Process)) = LCase(ProcessName) Then
                i += 1
                Try
                    Process.Kill()
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ' Under Mono a process that ends after GetProcesses has no name any more: it counts as ended. Mono runs every
    ' .NET program as mono (mono-sgen): there the name is that of the .exe its command line runs.
    Function Prozessname(ByVal P As Process) As String
        Try
            If P.ProcessName <> "mono" And P.ProcessName <> "mono-sgen" Then Return P.ProcessName
            ' /proc/<id>/cmdline holds NUL-separated arguments, so "mono\0/opt/x/dbw.exe\0" gives
            ' "dbw". If no argument ends in .exe, First throws and the result is "".
            Return Path.GetFileNameWithoutExtension(File.ReadAllText("/proc/" & P.Id & "/cmdline").Split(ChrW(0)).First(Function(Teil) LCase(Teil).EndsWith(".exe")))
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
