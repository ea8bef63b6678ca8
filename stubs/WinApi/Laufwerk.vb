' Stand-in for Microsoft.VisualBasic's ChDrive, which throws under Mono: Linux has no drives, so it does nothing here.
Namespace Global
    Public Module Laufwerk
        Public Sub ChDrive(ByVal Drive As String)
            If IO.Path.DirectorySeparatorChar = "\"c Then FileSystem.ChDrive(Drive)
        End Sub
    End Module
End Namespace
