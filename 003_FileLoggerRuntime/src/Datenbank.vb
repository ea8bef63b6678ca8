''' <summary>
''' Compacts a Jet database into a file with the same name plus ".tmp", deletes the original and
''' renames the copy into its place, returning True. A leftover temp file is deleted first. On any
''' exception the message is shown, the temp copy is removed only while the original still exists,
''' and False is returned.
''' </summary>
Public Class Datenbank

    Public Shared Function DbCompact(ByVal DbOld As String) As Boolean
        Dim DbTmp As String, Engine As JRO.JetEngine

        DbTmp = DbOld & ".tmp"

        If System.IO.File.Exists(DbTmp) Then System.IO.File.Delete(DbTmp)

        Engine = New JRO.JetEngine

        Try
            Engine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbOld & "", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbTmp & ";Jet OLEDB:Engine Type=5")
            Kill(DbOld)
            Rename(DbTmp, DbOld)

            Return True
        Catch ex As Exception
            Dallemex.Meldung.Msg(ex.Message, Dallemex.Meldung.Stil.Fehler, Dallemex.Meldung.Buttons.OK, Dallemex.Meldung.ButtonDefault.Button1, "", "", False, "", False)
            If System.IO.File.Exists(DbTmp) AndAlso System.IO.File.Exists(DbOld) Then Kill(DbTmp)
            Return False
        End Try
    End Function

End Class
