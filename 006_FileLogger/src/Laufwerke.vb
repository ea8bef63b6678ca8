''' <summary>
''' The drive part of a folder path, as the drive checks use it: "X:" of a Windows path; a Linux
''' path has no drive letter and lies on the root "/".
''' </summary>
Module Laufwerke
    Public Function LaufwerkVon(ByVal Pfad As String) As String
        If Pfad.StartsWith("/") Then Return "/"
        Return Pfad.Substring(0, 2)
    End Function

    ''' <summary>
    ''' The letter of a drive ("E:" or "E") as the generation lists carry it in their file names; the
    ''' Linux root "/" has none.
    ''' </summary>
    Public Function Laufwerksbuchstabe(ByVal Laufwerk As String) As String
        Return Laufwerk.Substring(0, 1).Replace("/", "")
    End Function
End Module
