' Shared helpers for the update runtime. entpacken unpacks a zip archive that lies in the target
' folder into that same folder. SaveSettings and GetSettings read and write per-user values
' grouped by project. IsUserAdmin checks the current Windows user's role.
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports Dallemex
Public Class MyLiveUpdate
    ''' <summary>
    ''' Returns True after every entry has been processed. On any exception it shows the message as
    ''' an error and returns False. Files written before the failure stay on disk.
    ''' </summary>
    Public Shared Function entpacken(ByVal ZielOrdner As String, ByVal ZipDatei As String)
        Dim s As ZipInputStream
        s = New ZipInputStream(File.OpenRead(Path.Combine(ZielOrdner, ZipDatei)))
        Try
            Dim theEntry As ZipEntry = s.GetNextEntry
            Dim theFileName As String
            Dim Stream As FileStream
            Dim size As Integer
            ' The upper bound 2048 makes the buffer 2049 bytes long. Each Read fills at most
            ' data.Length bytes.
            Dim data(2048) As Byte
            Dim basisPfad As String = Path.GetFullPath(ZielOrdner) & Path.DirectorySeparatorChar

            While Not theEntry Is Nothing

                ' Entries resolving outside the target, such as "..\x.exe", are skipped. basisPfad
                ' ends in the path separator, so a sibling folder like "Ziel2" does not match "Ziel".
                If Path.GetFullPath(Path.Combine(ZielOrdner, theEntry.Name)).StartsWith(basisPfad, StringComparison.OrdinalIgnoreCase) Then
                    ' For a root-level entry, GetDirectoryName gives an empty string, so the
                    ' combined path is ZielOrdner itself.
                    If Directory.Exists(Path.Combine(ZielOrdner, Path.GetDirectoryName(theEntry.Name))) = False Then
                        Directory.CreateDirectory(Path.Combine(ZielOrdner, Path.GetDirectoryName(theEntry.Name)))
                    End If

                    If theEntry.IsDirectory = False Then
                        theFileName = Path.GetFileName(theEntry.Name)
                        ' File.Create overwrites an existing file of the same name.
                        Stream = File.Create(Path.Combine(ZielOrdner, theEntry.Name))

                        While (True)
                            ' The zip stream yields only the current entry's data. Read returns 0
                            ' at the end of that entry, which ends this loop.
                            size = s.Read(data, 0, data.Length)
                            If size > 0 Then
                                Stream.Write(data, 0, size)
                            Else
                                Exit While
                            End If
                        End While

                        Stream.Close()
                    End If
                End If
                theEntry = s.GetNextEntry
            End While

        Catch exCorrupt As Exception
            s.Close()
            Meldung.Msg(exCorrupt.Message, Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            Return False
        End Try
        s.Close()
        Return True
    End Function
    Public Shared Sub SaveSettings(ByVal Projekt As String, ByVal Schlüssel As String, ByVal Wert As String)
        ' Stored per user under the application name "DallemexLiveUpdate", one section per project.
        SaveSetting("DallemexLiveUpdate", Projekt, Schlüssel, Wert)
    End Sub
    ''' <summary>
    ''' When the key is missing, StandardWert is returned, which is an empty string by default.
    ''' </summary>
    Public Shared Function GetSettings(ByVal Projekt As String, ByVal Schlüssel As String, Optional ByVal StandardWert As Object = "")
        Return GetSetting("DallemexLiveUpdate", Projekt, Schlüssel, StandardWert)
    End Function
    Public Shared Function IsUserAdmin() As Boolean
        Dim principal As System.Security.Principal.WindowsPrincipal
        ' Administrator membership is read from the Windows principal of the current user.
        principal = My.User.CurrentPrincipal
        Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
    End Function

End Class
