' Stand-in for the Jet database file: opening an .mdb (a SQLite file here), compacting and repairing it.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Mono.Data.Sqlite

<Assembly: InternalsVisibleTo("JetDao")>

Namespace OleDb

    Friend Module JetDatei

        Private Registriert As Boolean

        ' "Data Source=" of a Jet connection string.
        Friend Function Datenquelle(Verbindungstext As String) As String
            For Each Teil In Verbindungstext.Split(";"c)
                Dim Gleich = Teil.IndexOf("="c)
                If Gleich > 0 AndAlso Teil.Substring(0, Gleich).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then Return Teil.Substring(Gleich + 1).Trim()
            Next
            Return ""
        End Function

        ' The code writes Windows paths; SQLite opens the file natively, where MONO_IOMAP does not reach.
        Friend Function Pfad(Datei As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Datei = Datei.Replace("\", "/")
            Return Datei
        End Function

        Friend Function Oeffne(Datei As String, Optional Neu As Boolean = False) As SqliteConnection
            If Not Registriert Then
                For Each Typ In {GetType(JetVergleich), GetType(JetLike), GetType(JetMid), GetType(JetLeft),
                                 GetType(JetDateDiff), GetType(JetHour), GetType(JetMinute), GetType(JetSecond), GetType(JetCDate)}
                    SqliteFunction.RegisterFunction(Typ)
                Next
                Registriert = True
            End If
            Datei = Pfad(Datei)
            ' A missing file throws FileNotFoundException here, whereas opening a missing .mdb
            ' through the Jet OleDb provider fails with an OleDbException.
            If Not Neu AndAlso Not File.Exists(Datei) Then Throw New FileNotFoundException("Die Datei '" & Datei & "' konnte nicht gefunden werden.", Datei)
            Dim Verbindung As New SqliteConnection("Data Source=" & Datei)
            Verbindung.Open()
            Return Verbindung
        End Function

        ' Compaction (JRO/DAO CompactDatabase): VACUUM INTO a new file. With Reparieren the file is checked first, and
        ' from a damaged file every readable row of every table is carried over into the new one.
        Friend Sub Komprimieren(Quelle As String, Ziel As String, Reparieren As Boolean)
            Ziel = Pfad(Ziel)
            If File.Exists(Ziel) Then Throw New IOException("Die Datenbank '" & Ziel & "' existiert bereits.")
            Using Db = Oeffne(Quelle)
                If Not Reparieren OrElse Ausdruck(Db, "PRAGMA integrity_check") = "ok" Then
                    Using Cmd As New SqliteCommand("VACUUM INTO @ziel", Db)
                        Cmd.Parameters.AddWithValue("@ziel", Ziel)
                        Cmd.ExecuteNonQuery()
                    End Using
                    Exit Sub
                End If
                Dim Objekte As New List(Of String())
                Using Cmd As New SqliteCommand("SELECT type, name, sql FROM sqlite_master WHERE sql IS NOT NULL AND name NOT LIKE 'sqlite%' ORDER BY type DESC", Db)
                    Using R = Cmd.ExecuteReader()
                        While R.Read()
                            Objekte.Add({R.GetString(0), R.GetString(1), R.GetString(2)})
                        End While
                    End Using
                End Using
                Using Neu = Oeffne(Ziel, True)
                    For Each O In Objekte
                        If O(0) = "table" Then Ausdruck(Neu, O(2))
                    Next
                End Using
                Using Cmd As New SqliteCommand("ATTACH DATABASE @ziel AS repariert", Db)
                    Cmd.Parameters.AddWithValue("@ziel", Ziel)
                    Cmd.ExecuteNonQuery()
                End Using
                For Each O In Objekte.Where(Function(x) x(0) = "table")
                    Dim Spalten = String.Join(",", JetSql.Spalten(Db, "main", O(1)).Select(Function(s) """" & s.Name & """"))
                    Try
                        Ausdruck(Db, "INSERT INTO repariert.""" & O(1) & """ (" & Spalten & ") SELECT " & Spalten & " FROM main.""" & O(1) & """")
                    Catch ex As SqliteException
                        ' Row by row, so that a damaged page loses only its own rows.
                        Dim Nummern As New List(Of Long)
                        Try
                            Using Cmd As New SqliteCommand("SELECT rowid FROM main.""" & O(1) & """", Db)
                                Using R = Cmd.ExecuteReader()
                                    While R.Read()
                                        Nummern.Add(R.GetInt64(0))
                                    End While
                                End Using
                            End Using
                        Catch
                        End Try
                        For Each N In Nummern
                            Try
                                Ausdruck(Db, "INSERT OR IGNORE INTO repariert.""" & O(1) & """ (" & Spalten & ") SELECT " & Spalten & " FROM main.""" & O(1) & """ WHERE rowid=" & N)
                            Catch
                            End Try
                        Next
                    End Try
                Next
                Ausdruck(Db, "DETACH DATABASE repariert")
                Using Neu = Oeffne(Ziel, True)
                    For Each O In Objekte
                        If O(0) <> "table" Then Ausdruck(Neu, O(2))
                    Next
                End Using
            End Using
        End Sub

        Private Function Ausdruck(Db As SqliteConnection, Text As String) As String
            Using Cmd As New SqliteCommand(Text, Db)
                Return Convert.ToString(Cmd.ExecuteScalar())
            End Using
        End Function

    End Module

End Namespace
