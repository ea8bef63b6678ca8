' Stand-in for JRO.JetEngine (Jet Replication Objects): compacts the SQLite file of an .mdb.
Namespace Global.JRO

    Public Class JetEngine

        ' SourceConnection/DestConnection are Jet connection strings; the destination must not exist yet.
        Public Sub CompactDatabase(SourceConnection As String, DestConnection As String)
            Jet.OleDb.JetDatei.Komprimieren(Jet.OleDb.JetDatei.Datenquelle(SourceConnection), Jet.OleDb.JetDatei.Datenquelle(DestConnection), False)
        End Sub

    End Class

End Namespace
