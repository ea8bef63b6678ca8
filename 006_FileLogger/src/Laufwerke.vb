''' <summary>
''' The drive part of a folder path, as the drive checks use it: "X:" of a Windows path; a Linux
''' path has no drive letter and lies on the root "/".
''' </summary>
Module Laufwerke
    Public Function LaufwerkVon(ByVal Pfad As String) As String
        If Pfad.StartsWith("/") Then Return "/"
        Return Pfad.Substring(0, 2)
    End Function
End Module
