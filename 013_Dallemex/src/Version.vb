''' <summary>
''' Reads a file's version information and returns it as text: the full version, one component, or
''' one combined number for comparisons. Each call on an existing file sets the shared fields Major,
''' Minor and Build; other calls leave the last values in place. An argument that is not an existing
''' file is treated as a version string and always converted to the numeric form.
''' </summary>
Public Class Version

    Private Enum VersionBuild
        Major
        Minor
        Build
    End Enum

    ''' <summary>
    ''' Standard, Kompatibel, Product and Text are aliases of Dateiversion, which has the value 0.
    ''' </summary>
    Enum Versionstyp
        Numerisch = -1
        Dateiversion
        Major
        Minor
        Build
        Standard = Dateiversion
        Kompatibel = Dateiversion
        Product = Dateiversion
        Text = Dateiversion
    End Enum

    Public Shared Major As Long
    Public Shared Minor As Long
    Public Shared Build As Long

    Public Shared Function Dateiversion(Optional ByVal Datei As String = "", Optional ByVal Versionstyp As Versionstyp = Versionstyp.Dateiversion)
        Dim Version As String = ""
        Dim Versionstext As String = "0.0.0"
        Dim SplittedVersion() As String
        Try
            If IO.File.Exists(Datei) Then
                Dim MyVersionInfo As FileVersionInfo
                MyVersionInfo = FileVersionInfo.GetVersionInfo(Datei)
                Major = MyVersionInfo.FileMajorPart
                Minor = MyVersionInfo.FileMinorPart
                Build = MyVersionInfo.FileBuildPart
                Select Case Versionstyp
                    ' For the Major, Minor and Build types, Versionstext stays "0.0.0"; those
                    ' cases read the shared fields instead.
                    Case Versionstyp.Numerisch, Versionstyp.Dateiversion
                        Versionstext = MyVersionInfo.FileVersion
                End Select
            Else
                Versionstext = Datei
                Versionstyp = Versionstyp.Numerisch
            End If
            SplittedVersion = Split(Versionstext, ".")
            Select Case Versionstyp
                Case Versionstyp.Major
                    Version = CType(Major, String)
                Case Versionstyp.Minor
                    Version = CType(Minor, String)
                Case Versionstyp.Build
                    Version = CType(Build, String)
                Case Versionstyp.Numerisch
                    Try
                        ' Example: "2.5.17" gives 2*100000000 + 5*100000 + 17*100 = 200501700.
                        ' With fewer than three parts, the index error is swallowed and the
                        ' partial sum is returned.
                        Version = CType((SplittedVersion(0)) * 100000000, Double)
                        Version = CType((CDbl(Version) + SplittedVersion(1) * 100000), String)
                        Version = CType((CDbl(Version) + SplittedVersion(2) * 100), String)
                    Catch ex As Exception
                    End Try
                Case Versionstyp.Dateiversion
                    Version = Versionstext
            End Select
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
        End Try
        ' Returns an empty string if an error occurs before a case sets Version.
        Return Version
    End Function

End Class
