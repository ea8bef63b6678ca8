''' <summary>
''' The drive part of a folder path, as the drive checks use it: "X:" of a Windows path. Linux has no
''' drive letters: there a folder named by one letter stands for that drive (as FLS lists the mounted
''' ones), so /mnt/E/Sicherung lies on /mnt/E; a Linux path without such a folder lies on the root "/".
''' </summary>
Module Laufwerke
    Public Function LaufwerkVon(ByVal Pfad As String) As String
        If Not Pfad.StartsWith("/") Then Return Pfad.Substring(0, 2)
        Dim Ordner = System.Text.RegularExpressions.Regex.Match(Pfad, "^.*?[/\\][A-Za-z](?=$|[/\\])")
        Return If(Ordner.Success, Ordner.Value, "/")
    End Function

    ''' <summary>
    ''' The drive of a path as the drive lists name it, "X:" (on Linux the letter of its drive folder).
    ''' </summary>
    Public Function Laufwerksname(ByVal Pfad As String) As String
        Dim Laufwerk = LaufwerkVon(Pfad)
        Return If(Laufwerk.StartsWith("/") And Laufwerk <> "/", Laufwerksbuchstabe(Laufwerk) & ":", Laufwerk)
    End Function

    ''' <summary>
    ''' The letter of a drive ("E:", "E" or a Linux drive folder) as the generation lists carry it in their
    ''' file names; the Linux root "/" has none.
    ''' </summary>
    Public Function Laufwerksbuchstabe(ByVal Laufwerk As String) As String
        If Laufwerk.StartsWith("/") Then Return UCase(IO.Path.GetFileName(Laufwerk))
        Return Laufwerk.Substring(0, 1)
    End Function

    ''' <summary>
    ''' The folder a drive ("E:" or "E") starts at, without a separator at its end: "E:" on Windows; on Linux
    ''' the mounted folder named by the letter, and "E:" (no folder) while none is mounted. The root "/" stays.
    ''' </summary>
    Public Function Laufwerkswurzel(ByVal Laufwerk As String) As String
        If Laufwerk.StartsWith("/") Then Return "/"
        If IO.Path.DirectorySeparatorChar = "/"c Then
            For Each Ordner In Environment.GetLogicalDrives
                If UCase(IO.Path.GetFileName(Ordner)) = UCase(Laufwerk.Substring(0, 1)) Then Return Ordner
            Next
        End If
        Return Laufwerk.Substring(0, 1) & ":"
    End Function
End Module
