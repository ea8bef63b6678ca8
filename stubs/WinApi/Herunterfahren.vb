' Stand-in for shutdown, logoff and suspend (WMI "winmgmts:" Win32Shutdown, SetSuspendState): records the request, never acts.
Imports System.IO

Namespace Global
    ''' <summary>
    ''' A module of the global namespace: GetObject and SetSuspendState bind here before
    ''' Microsoft.VisualBasic's. Each request is appended to
    ''' $HOME/.local/share/FileLogger/shutdown-standin.log.
    ''' </summary>
    Public Module Herunterfahren
        Public ReadOnly Property Protokoll As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local/share/FileLogger/shutdown-standin.log")
            End Get
        End Property

        Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
            If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New Wmi
            Return Interaction.GetObject(PathName, [Class])
        End Function

        Public Function SetSuspendState(ByVal Zustand As Windows.Forms.PowerState, ByVal Erzwingen As Boolean, ByVal KeinWecken As Boolean) As Boolean
            Notiere("SetSuspendState " & Zustand.ToString() & If(Erzwingen, " erzwungen", ""))
            Return True
        End Function

        Friend Sub Notiere(ByVal Aktion As String)
            Directory.CreateDirectory(Path.GetDirectoryName(Protokoll))
            File.AppendAllText(Protokoll, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Path.GetFileName(Windows.Forms.Application.ExecutablePath) & " " & Aktion & vbLf)
        End Sub

        Public Class Wmi
            Public Function ExecQuery(ByVal Abfrage As String) As List(Of Wmi)
                Return New List(Of Wmi) From {Me}
            End Function

            ''' <summary>Flags: 0 logoff, 1 shutdown, 2 reboot, 8 power off; +4 forced.</summary>
            Public Function Win32Shutdown(ByVal Flags As Integer) As Integer
                Dim Namen() As String = {"Abmelden", "Herunterfahren", "Neustarten", "", "", "", "", "", "Ausschalten"}
                Notiere("Win32Shutdown " & Flags & " " & Namen((Flags And Not 4) Mod 9) & If((Flags And 4) <> 0, " erzwungen", ""))
                Return 0
            End Function
        End Class
    End Module
End Namespace
