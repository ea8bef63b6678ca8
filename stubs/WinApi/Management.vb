' Stand-in for System.Management (WMI): the Win32_LogicalDisk query "... WHERE DeviceID = "X:"" answered from DriveInfo.
Namespace Global.Management
    Public Class ManagementObjectSearcher
        Private ReadOnly Abfrage As String

        Public Sub New(ByVal Abfrage As String)
            Me.Abfrage = Abfrage
        End Sub

        ''' <summary>One object for the drive named by DeviceID; a drive letter or "/" means the root file system, a path its file system.</summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim Laufwerk As String = Text.RegularExpressions.Regex.Match(Abfrage, "DeviceID\s*=\s*""(.*?):?""").Groups(1).Value
            If Laufwerk.Length <= 1 Then Laufwerk = "/"
            Dim Info As New IO.DriveInfo(Laufwerk)
            Dim Ergebnis As New ManagementObject
            Ergebnis.Werte("Caption") = Info.Name
            Ergebnis.Werte("FreeSpace") = CULng(Info.AvailableFreeSpace)
            Return New List(Of ManagementObject) From {Ergebnis}
        End Function
    End Class

    Public Class ManagementObject
        Friend ReadOnly Werte As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return Werte(Name)
            End Get
        End Property
    End Class
End Namespace
