' Turns a version into dotted text or one comparable number. An existing file's version resource
' is read and its major and minor parts are stored in shared fields; any other argument is parsed
' as dotted text.
Imports Microsoft.VisualBasic
Imports System.io
Imports Dallemex.Meldung
Imports System.Diagnostics.FileVersionInfo
Imports System.Data.OleDb.OleDbConnection


Public Class MyDatenbank

  Private Enum VersionBuild
    Major = 0
    Minor = 1
    Revision = 2
  End Enum
  Enum Versionstyp
    Numerisch = -1
    Dateiversion = 0
  End Enum
  Public Shared ProgMajor, ProgMinor, ProgRevision As Long

  Shared Function Dateiversion(Optional ByVal Datei As String = "", Optional ByVal Versionstyp As Versionstyp = Database.MyDatenbank.Versionstyp.Dateiversion)
    Dim strDateiversion As String = ""
    Dim VersionsInfo As System.Diagnostics.FileVersionInfo
    Dim Werte() As String
    Dim strVersion As String = "0.0.0"
    Try
      If File.Exists(Datei) Then
        VersionsInfo = GetVersionInfo(Datei)
        ProgMajor = VersionsInfo.FileMajorPart
        ProgMinor = VersionsInfo.FileMinorPart
        Select Case Versionstyp
          Case Database.MyDatenbank.Versionstyp.Dateiversion, Database.MyDatenbank.Versionstyp.Numerisch
            strVersion = VersionsInfo.FileVersion
          Case Else
        End Select
      Else
        ' A non-file argument is treated as a version string and always gets the numeric form.
        strVersion = Datei
        Versionstyp = Database.MyDatenbank.Versionstyp.Numerisch
      End If
      Werte = Split(strVersion, ".")
      Select Case Versionstyp
        Case Database.MyDatenbank.Versionstyp.Numerisch
          ' Fewer than three parts or a non-numeric part stops the sum but keeps the total so far,
          ' so "1.2" returns 100200000.
          Try
            ' The weights give "1.2.3" 100000000 + 200000 + 300 = 100200300, so the order holds
            ' while minor and revision stay below 1000.
            strDateiversion = 1.0E+08 * Werte(VersionBuild.Major)
            strDateiversion += 100000 * Werte(VersionBuild.Minor)
            strDateiversion += 100 * Werte(VersionBuild.Revision)
          Catch ex As Exception
          End Try
        Case Database.MyDatenbank.Versionstyp.Dateiversion
          strDateiversion = strVersion
        Case Else
      End Select
    Catch ex As Exception
      Msg(ex.Message, Stil.Fehler, Buttons.Standard, ButtonDefault.Button1, "", "", False, "", False)
    End Try
    Return strDateiversion
  End Function

End Class
