' Stand-in for System.Data.OleDb.OleDbDataReader: reads the rows of a translated Jet SELECT from SQLite.
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbDataReader

        Private Leser As SqliteDataReader
        Private ReadOnly Verbindung As OleDbConnection
        Private ReadOnly VerbindungSchliessen As Boolean
        Private ReadOnly Zeilen As Boolean

        Friend Sub New(Connection As OleDbConnection, Reader As SqliteDataReader, CloseConnection As Boolean)
            Verbindung = Connection
            Leser = Reader
            VerbindungSchliessen = CloseConnection
            Zeilen = Reader.HasRows
            Connection.Leser.Add(Me)
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Zeilen
            End Get
        End Property

        Public Function Read() As Boolean
            ' After Close or after the last row, Read returns False in this stub, unlike
            ' OleDbDataReader, which throws InvalidOperationException on a closed reader.
            If Leser Is Nothing Then Return False
            If Leser.Read() Then Return True
            ' A reader read to its end gives its statement free at once.
            Beenden()
            Return False
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Offen.GetValue(Offen.GetOrdinal(name))
            End Get
        End Property

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return Offen.GetValue(ordinal)
            End Get
        End Property

        Public Sub Close()
            Beenden()
            If VerbindungSchliessen Then Verbindung.Close()
        End Sub

        Private ReadOnly Property Offen As SqliteDataReader
            Get
                If Leser Is Nothing Then Throw New InvalidOperationException("Für die Zeile/Spalte sind keine Daten vorhanden.")
                Return Leser
            End Get
        End Property

        Friend Sub Beenden()
            If Leser Is Nothing Then Exit Sub
            Leser.Dispose()
            Leser = Nothing
            Verbindung.Leser.Remove(Me)
        End Sub

    End Class

End Namespace
