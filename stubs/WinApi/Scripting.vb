' Stand-in for the COM Scripting.FileSystemObject (scrrun.dll): only Drives(...).SerialNumber, which Linux does not give.
Namespace Global.Scripting
    Public Class FileSystemObject
        Public Function Drives(ByVal Laufwerk As Object) As Drive
            Return New Drive
        End Function
    End Class

    Public Class Drive
        Public ReadOnly Property SerialNumber As Integer
            Get
                Throw New NotSupportedException("Keine Laufwerks-Seriennummer unter diesem System")
            End Get
        End Property
    End Class
End Namespace
