' Stand-in for System.Data.OleDb.OleDbConnection with Provider=Microsoft.Jet.OLEDB.4.0: the .mdb file is a SQLite database.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection
        Friend ReadOnly Leser As New List(Of OleDbDataReader)
        Friend ReadOnly Angehaengt As New Dictionary(Of String, String)
        Private ReadOnly Verbindungstext As String

        Public Sub New(ConnectionString As String)
            Verbindungstext = ConnectionString
        End Sub

        Public Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("Die Verbindung ist bereits geöffnet.")
            Sqlite = JetDatei.Oeffne(JetDatei.Datenquelle(Verbindungstext))
        End Sub

        Public Sub Close()
            If Sqlite Is Nothing Then Exit Sub
            LeserZuruecksetzen()
            Sqlite.Dispose()
            Sqlite = Nothing
            Angehaengt.Clear()
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ' Open readers hold their statements; DROP TABLE and Close need them released (Jet has no such lock).
        Friend Sub LeserZuruecksetzen()
            For Each L In Leser.ToArray()
                L.Beenden()
            Next
            Leser.Clear()
        End Sub

        Friend Function Geoeffnet() As SqliteConnection
            If Sqlite Is Nothing Then Throw New InvalidOperationException("ExecuteReader/ExecuteNonQuery: Die Verbindung ist geschlossen.")
            Return Sqlite
        End Function

        ' Schema rowsets as the Jet provider gives them, with the columns the code reads: "Tables" (TABLE_NAME, TABLE_TYPE
        ' TABLE/VIEW/SYSTEM TABLE) and "Columns" (TABLE_NAME, COLUMN_NAME).
        Public Function GetSchema(collectionName As String) As DataTable
            Dim Tabelle As New DataTable(collectionName)
            ' The rowset carries only TABLE_NAME plus TABLE_TYPE or COLUMN_NAME, whereas the
            ' provider's also has TABLE_CATALOG, TABLE_SCHEMA and, for columns, ORDINAL_POSITION,
            ' DATA_TYPE and more.
            Tabelle.Columns.Add("TABLE_NAME", GetType(String))
            Dim Objekte As New List(Of String())
            Using Cmd As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table','view') ORDER BY name COLLATE NOCASE", Geoeffnet())
                Using R = Cmd.ExecuteReader()
                    While R.Read()
                        Objekte.Add({R.GetString(0), R.GetString(1)})
                    End While
                End Using
            End Using
            Select Case LCase(collectionName)
                Case "tables"
                    Tabelle.Columns.Add("TABLE_TYPE", GetType(String))
                    For Each O In Objekte
                        Tabelle.Rows.Add(O(0), If(O(1) = "view", "VIEW", If(O(0).StartsWith("sqlite_"), "SYSTEM TABLE", "TABLE")))
                    Next
                Case "columns"
                    Tabelle.Columns.Add("COLUMN_NAME", GetType(String))
                    For Each O In Objekte
                        If O(0).StartsWith("sqlite_") Then Continue For
                        For Each S In JetSql.Spalten(Sqlite, "main", O(0))
                            Tabelle.Rows.Add(O(0), S.Name)
                        Next
                    Next
                Case Else
                    Throw New ArgumentException("GetSchema: " & collectionName)
            End Select
            Return Tabelle
        End Function

    End Class

End Namespace
