' Stand-in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder: fills a DataTable from a Jet SELECT on SQLite.
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbDataAdapter

        Private ReadOnly Text As String
        Private ReadOnly Verbindung As OleDbConnection

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            Text = selectCommandText
            Verbindung = selectConnection
        End Sub

        ' Like the provider's adapter: opens a closed connection for the fill and closes it again.
        Public Function Fill(dataTable As DataTable) As Integer
            Dim Schliessen = Verbindung.Sqlite Is Nothing
            If Schliessen Then Verbindung.Open()
            Try
                Using A As New SqliteDataAdapter(JetSql.Abfrage(Verbindung, Text, Nothing))
                    Return A.Fill(dataTable)
                End Using
            Finally
                If Schliessen Then Verbindung.Close()
            End Try
        End Function

    End Class

    ' The code only attaches it to its adapter; it never writes back through it.
    Public Class OleDbCommandBuilder
        Public Sub New(adapter As OleDbDataAdapter)
        End Sub
    End Class

End Namespace
