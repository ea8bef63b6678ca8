' Stand-in for System.Management (WMI): the Win32_LogicalDisk query "... WHERE DeviceID = "X:"" answered from DriveInfo.
Namespace Global.Management
    Public Class ManagementObjectSearcher
        Private ReadOnly Abfrage As String

        Public Sub New(ByVal Abfrage As String)
            Me.Abfrage = Abfrage
        End Sub

        ''' <summary>
        ''' One object for the drive named by DeviceID "X:": the mounted folder named by that letter (as FileLogger and FLS
        ''' take drives on Linux), the root file system where none is.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim Laufwerk As String = Text.RegularExpressions.Regex.Match(Abfrage, "DeviceID\s*=\s*""(.*?):?""").Groups(1).Value
            Dim Wurzel As String = "/"
            For Each Ordner In Environment.GetLogicalDrives
                If UCase(IO.Path.GetFileName(Ordner)) = UCase(Laufwerk) Then Wurzel = Ordner
            Next
            Dim Info As New IO.DriveInfo(Wurzel)
            Dim Ergebnis As New ManagementObject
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
