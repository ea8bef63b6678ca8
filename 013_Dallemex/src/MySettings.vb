''' <summary>
''' Thin wrappers over the VB SaveSetting and GetSetting registry functions, always using the
''' section Default. GetAppOrdner builds a folder path from a stored StartUpPath, or from a stored
''' AppData folder plus the project name, and passes the result through MyStrings.Backslash.
''' </summary>
Public Class MySettings

    Public Shared Sub SaveSettings(ByVal ProjektName As String, ByVal Schlüssel As String, ByVal Wert As String)
        SaveSetting(ProjektName, "Default", Schlüssel, Wert)
    End Sub

    Public Shared Function GetSettings(ByVal ProjektName As String, ByVal Schlüssel As String, Optional ByVal StandardWert As Object = "") As Object
        Return GetSetting(ProjektName, "Default", Schlüssel, StandardWert)
    End Function

    Public Shared Function GetAppOrdner(ByVal Projekt As String, Optional ByVal StartUpPath As Boolean = False) As String
        Dim Wert As String = ""
        If StartUpPath Then
            Wert = CStr(GetSettings(Projekt, "StartUpPath"))
        Else
            Wert = CStr(GetSettings(Projekt, "AppData"))
            Wert = MyStrings.Backslash(Wert, False, False, False)
            Wert = Wert & Projekt
        End If
        Return MyStrings.Backslash(Wert, False, False, False)
    End Function

End Class
