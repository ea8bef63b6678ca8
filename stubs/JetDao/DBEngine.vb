' Stand-in for DAO.DBEngine (Data Access Objects): compacts and repairs the SQLite file of an .mdb.
Public Class DBEngine

    ' As DAO's CompactDatabase repairs while it copies: checks the file and salvages what is readable into NewName.
    Public Sub CompactDatabase(SrcName As String, DstName As String)
        Jet.OleDb.JetDatei.Komprimieren(SrcName, DstName, True)
    End Sub

End Class
