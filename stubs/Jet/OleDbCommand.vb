' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter(Collection) and OleDbType: runs Jet SQL on SQLite.
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbCommand

        Private ReadOnly Text As String
        Private ReadOnly Verbindung As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(cmdText As String, connection As OleDbConnection)
            Text = cmdText
            Verbindung = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return JetSql.Ausfuehren(Verbindung, Text, Parameters)
        End Function

        Public Function ExecuteReader(Optional behavior As CommandBehavior = CommandBehavior.Default) As OleDbDataReader
            Dim Befehl = JetSql.Abfrage(Verbindung, Text, Parameters)
            Return New OleDbDataReader(Verbindung, Befehl.ExecuteReader(), (behavior And CommandBehavior.CloseConnection) <> 0)
        End Function

    End Class

    Public Class OleDbParameter
        Public ReadOnly ParameterName As String
        Public Value As Object

        Friend Sub New(Name As String)
            ParameterName = Name
        End Sub
    End Class

    ' Jet binds parameters by position; they are handed on in the order they were added.
    Public Class OleDbParameterCollection
        Friend ReadOnly Liste As New List(Of OleDbParameter)

        Public Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Dim P As New OleDbParameter(parameterName)
            Liste.Add(P)
            Return P
        End Function
    End Class

    ' The types the code names (Jet's numbers).
    Public Enum OleDbType
        [Integer] = 3
        VarWChar = 202
    End Enum

End Namespace
