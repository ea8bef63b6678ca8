' Stand-in for Jet's SQL dialect: translates the Jet SQL the code sends into SQLite statements and runs them.
Imports System.Text
Imports Mono.Data.Sqlite

Namespace OleDb

    Friend Class Tok
        Friend Art As Char ' w word, z number, s string, k [bracket], o operator
        Friend Text As String
        Friend Sub New(A As Char, T As String)
            Art = A : Text = T
        End Sub
        Friend Function Ist(ParamArray Woerter As String()) As Boolean
            Return Art = "w"c AndAlso Woerter.Any(Function(w) String.Equals(w, Text, StringComparison.OrdinalIgnoreCase))
        End Function
        ' A name without its brackets.
        Friend ReadOnly Property Name As String
            Get
                Return If(Art = "k"c, Text.Substring(1, Text.Length - 2), Text)
            End Get
        End Property
    End Class

    Friend Class Spalte
        Friend Name As String
    End Class

    Friend Module JetSql

        Friend Function Zerlege(Sql As String) As List(Of Tok)
            Dim T As New List(Of Tok)
            Dim I = 0
            While I < Sql.Length
                Dim C = Sql(I)
                Dim Start = I
                If Char.IsWhiteSpace(C) Then
                    I += 1
                ElseIf C = "'"c OrElse C = """"c Then
                    ' Jet takes "text" as a string like 'text'.
                    Dim Inhalt As New StringBuilder
                    I += 1
                    While I < Sql.Length
                        If Sql(I) = C Then
                            If I + 1 < Sql.Length AndAlso Sql(I + 1) = C Then
                                Inhalt.Append(C) : I += 2 : Continue While
                            End If
                            Exit While
                        End If
                        Inhalt.Append(Sql(I)) : I += 1
                    End While
                    I += 1
                    T.Add(New Tok("s"c, "'" & Inhalt.ToString().Replace("'", "''") & "'"))
                ElseIf C = "["c Then
                    I = Sql.IndexOf("]"c, I)
                    ' An unclosed [ takes the rest of the text as the bracketed name, where Jet
                    ' reports a syntax error.
                    If I < 0 Then I = Sql.Length - 1
                    I += 1
                    T.Add(New Tok("k"c, Sql.Substring(Start, I - Start)))
                ElseIf Char.IsDigit(C) OrElse (C = "."c AndAlso I + 1 < Sql.Length AndAlso Char.IsDigit(Sql(I + 1)) AndAlso (T.Count = 0 OrElse T.Last().Art = "o"c)) Then
                    ' A number ends where letters start: Jet reads "-1and" as "-1 and".
                    While I < Sql.Length AndAlso (Char.IsDigit(Sql(I)) OrElse Sql(I) = "."c)
                        I += 1
                    End While
                    T.Add(New Tok("z"c, Sql.Substring(Start, I - Start)))
                ElseIf Char.IsLetter(C) OrElse C = "_"c OrElse C = "@"c Then
                    I += 1
                    While I < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(I)) OrElse Sql(I) = "_"c)
                        I += 1
                    End While
                    T.Add(New Tok("w"c, Sql.Substring(Start, I - Start)))
                Else
                    I += 1
                    If I < Sql.Length AndAlso {"<=", ">=", "<>", "!=", "||", "=="}.Contains(C & Sql(I)) Then I += 1
                    T.Add(New Tok("o"c, Sql.Substring(Start, I - Start)))
                End If
            End While
            Return T
        End Function

        Friend Function Text(T As IEnumerable(Of Tok)) As String
            Return String.Join(" ", T.Select(Function(x) x.Text))
        End Function

        Private Function Schliessend(T As List(Of Tok), Offen As Integer) As Integer
            Dim Tiefe = 0
            For I = Offen To T.Count - 1
                If T(I).Text = "(" Then Tiefe += 1
                If T(I).Text = ")" Then Tiefe -= 1 : If Tiefe = 0 Then Return I
            Next
            Return T.Count - 1
        End Function

        Private Function Oeffnend(T As List(Of Tok), Zu As Integer) As Integer
            Dim Tiefe = 0
            For I = Zu To 0 Step -1
                If T(I).Text = ")" Then Tiefe += 1
                If T(I).Text = "(" Then Tiefe -= 1 : If Tiefe = 0 Then Return I
            Next
            Return 0
        End Function

        ' Index of the first word W at bracket depth 0, from Ab on; -1 if none.
        Private Function Oben(T As List(Of Tok), W As String, Optional Ab As Integer = 0) As Integer
            Dim Tiefe = 0
            For I = Ab To T.Count - 1
                If T(I).Text = "(" Then Tiefe += 1
                If T(I).Text = ")" Then Tiefe -= 1
                If Tiefe = 0 AndAlso T(I).Ist(W) Then Return I
            Next
            Return -1
        End Function

        ' Splits at the commas of depth 0.
        Private Function Teile(T As List(Of Tok)) As List(Of List(Of Tok))
            Dim Ergebnis As New List(Of List(Of Tok)) From {New List(Of Tok)}
            Dim Tiefe = 0
            For Each X In T
                If X.Text = "(" Then Tiefe += 1
                If X.Text = ")" Then Tiefe -= 1
                If Tiefe = 0 AndAlso X.Text = "," Then Ergebnis.Add(New List(Of Tok)) Else Ergebnis.Last().Add(X)
            Next
            Return Ergebnis
        End Function

        ' Literals and functions: True = -1, False = 0, Left( -> JetLeft(, a & b -> text concatenation where Null counts as ''.
        Private Sub Ausdruecke(T As List(Of Tok))
            For I = 0 To T.Count - 1
                If T(I).Ist("True") Then T(I) = New Tok("z"c, "-1")
                If T(I).Ist("False") Then T(I) = New Tok("z"c, "0")
                If T(I).Ist("Left") AndAlso I + 1 < T.Count AndAlso T(I + 1).Text = "(" Then T(I) = New Tok("w"c, "JetLeft")
            Next
            Dim K = T.FindIndex(Function(x) x.Text = "&")
            While K > 0 AndAlso K < T.Count - 1
                Dim A = K - 1
                If T(A).Text = ")" Then
                    A = Oeffnend(T, A)
                    If A > 0 AndAlso T(A - 1).Art = "w"c Then A -= 1
                Else
                    While A >= 2 AndAlso T(A - 1).Text = "."
                        A -= 2
                    End While
                End If
                Dim E = K + 1
                If T(E).Art = "w"c AndAlso E + 1 < T.Count AndAlso T(E + 1).Text = "(" Then
                    E = Schliessend(T, E + 1)
                ElseIf T(E).Text = "(" Then
                    E = Schliessend(T, E)
                Else
                    While E + 2 < T.Count AndAlso T(E + 1).Text = "."
                        E += 2
                    End While
                End If
                Dim Neu As New List(Of Tok)(T.Take(A))
                ' a & b becomes ifnull(a,'') || ifnull(b,''), so Null & Null yields '' here,
                ' whereas Jet's & yields Null when both sides are Null.
                Neu.AddRange(Zerlege("ifnull(")) : Neu.AddRange(T.Skip(A).Take(K - A)) : Neu.AddRange(Zerlege(",'') || ifnull("))
                Neu.AddRange(T.Skip(K + 1).Take(E - K)) : Neu.AddRange(Zerlege(",'')"))
                Dim Weiter = Neu.Count
                Neu.AddRange(T.Skip(E + 1))
                T.Clear() : T.AddRange(Neu)
                K = T.FindIndex(Weiter, Function(x) x.Text = "&")
            End While
        End Sub

        Friend Function Spalten(Db As SqliteConnection, Schema As String, Tabelle As String) As List(Of Spalte)
            Dim Liste As New List(Of Spalte)
            Using Cmd As New SqliteCommand("PRAGMA """ & Schema & """.table_info(""" & Tabelle & """)", Db)
                Using R = Cmd.ExecuteReader()
                    While R.Read()
                        Liste.Add(New Spalte With {.Name = R.GetString(1)})
                    End While
                End Using
            End Using
            Return Liste
        End Function

        ' One run of a statement: the databases attached and the text files read for it.
        Private Class Lauf
            Friend Verbindung As OleDbConnection
            Friend Db As SqliteConnection
            Friend Parameter As OleDbParameterCollection
            Friend Textdateien As New List(Of String)

            Friend Function Ausfuehren(Sql As String) As Integer
                Using Cmd = Befehl(Sql)
                    Return Cmd.ExecuteNonQuery()
                End Using
            End Function

            Friend Function Befehl(Sql As String) As SqliteCommand
                Dim Cmd As New SqliteCommand(Sql, Db)
                If Parameter IsNot Nothing Then
                    ' Jet binds by position: ? in order; @name placeholders carry the names they were added with.
                    For Each P In Parameter.Liste
                        If Zerlege(Sql).Any(Function(x) x.Text = "?") Then
                            Cmd.Parameters.Add(New SqliteParameter With {.Value = P.Value})
                        ElseIf Sql.IndexOf(P.ParameterName, StringComparison.OrdinalIgnoreCase) >= 0 Then
                            Cmd.Parameters.AddWithValue(P.ParameterName, P.Value)
                        End If
                    Next
                End If
                Return Cmd
            End Function

            ' Schema and table of a (possibly attached) table name.
            Friend Function Spalten(T As List(Of Tok), I As Integer) As List(Of Spalte)
                If I + 2 < T.Count AndAlso T(I + 1).Text = "." Then Return JetSql.Spalten(Db, T(I).Name, T(I + 2).Name)
                Dim Liste = JetSql.Spalten(Db, "main", T(I).Name)
                If Liste.Count = 0 Then Liste = JetSql.Spalten(Db, "temp", T(I).Name)
                Return Liste
            End Function

            ' Attached files stay attached until the connection closes (DETACH fails while a reader is open).
            Friend Function Anhaengen(Datei As String) As String
                Datei = JetDatei.Pfad(Datei)
                Dim Name As String = Nothing
                If Verbindung.Angehaengt.TryGetValue(Datei, Name) Then Return Name
                Name = "jetdb" & Verbindung.Angehaengt.Count
                Using Cmd As New SqliteCommand("ATTACH DATABASE @datei AS " & Name, Db)
                    Cmd.Parameters.AddWithValue("@datei", Datei)
                    Cmd.ExecuteNonQuery()
                End Using
                Verbindung.Angehaengt.Add(Datei, Name)
                Return Name
            End Function

            ' A temp table that can't go yet (a reader is open) goes with the connection.
            Friend Sub Aufraeumen()
                For Each Name In Textdateien
                    Try
                        ' No busy wait: a table locked by an open reader fails at once.
                        Using Cmd = Befehl("DROP TABLE temp." & Name)
                            Cmd.CommandTimeout = 0
                            Cmd.ExecuteNonQuery()
                        End Using
                    Catch ex As SqliteException
                    End Try
                Next
            End Sub
        End Class

        ' Other databases in the statement: [path].table and INSERT INTO t IN 'path' (ATTACH), [Text;DATABASE=dir].[file.csv] (read into a temp table).
        Private Sub Quellen(L As Lauf, T As List(Of Tok))
            Dim I = 0
            While I < T.Count
                If T(I).Art = "k"c AndAlso I + 2 < T.Count AndAlso T(I + 1).Text = "." Then
                    If T(I).Name.StartsWith("Text;", StringComparison.OrdinalIgnoreCase) Then
                        Dim Name = JetText.Lesen(L.Db, T(I).Name, T(I + 2).Name)
                        L.Textdateien.Add(Name)
                        T.RemoveRange(I, 3)
                        T.Insert(I, New Tok("w"c, Name))
                    ElseIf T(I).Name.IndexOfAny({"\"c, "/"c, "."c, ":"c}) >= 0 Then
                        T(I) = New Tok("w"c, L.Anhaengen(T(I).Name))
                    End If
                ElseIf T(I).Ist("IN") AndAlso I > 0 AndAlso I + 1 < T.Count AndAlso T(I + 1).Art = "s"c AndAlso (T(I - 1).Art = "w"c OrElse T(I - 1).Art = "k"c) Then
                    Dim Datei = T(I + 1).Text.Substring(1, T(I + 1).Text.Length - 2).Replace("''", "'")
                    T.RemoveRange(I, 2)
                    T.InsertRange(I - 1, {New Tok("w"c, L.Anhaengen(Datei)), New Tok("o"c, ".")})
                End If
                I += 1
            End While
        End Sub

        Friend Function Ausfuehren(Verbindung As OleDbConnection, Sql As String, Parameter As OleDbParameterCollection) As Integer
            Dim L As New Lauf With {.Verbindung = Verbindung, .Db = Verbindung.Geoeffnet(), .Parameter = Parameter}
            Dim Summe = 0
            Try
                For Each T In Anweisungen(Sql)
                    Ausdruecke(T)
                    Quellen(L, T)
                    Summe += Anweisung(L, T)
                Next
            Finally
                L.Aufraeumen()
            End Try
            Return Summe
        End Function

        ' The statements of a text, split at the semicolons.
        Private Function Anweisungen(Sql As String) As List(Of List(Of Tok))
            Dim Liste As New List(Of List(Of Tok)) From {New List(Of Tok)}
            For Each X In Zerlege(Sql)
                If X.Text = ";" Then Liste.Add(New List(Of Tok)) Else Liste.Last().Add(X)
            Next
            Return Liste.Where(Function(x) x.Count > 0).ToList()
        End Function

        Friend Function Abfrage(Verbindung As OleDbConnection, Sql As String, Parameter As OleDbParameterCollection) As SqliteCommand
            Dim L As New Lauf With {.Verbindung = Verbindung, .Db = Verbindung.Geoeffnet(), .Parameter = Parameter}
            Dim T = Anweisungen(Sql).FirstOrDefault()
            If T Is Nothing Then Throw New InvalidOperationException("Ungültige SQL-Anweisung.")
            Ausdruecke(T)
            Return L.Befehl(Text(T))
        End Function

        Private Function Anweisung(L As Lauf, T As List(Of Tok)) As Integer
            If T(0).Ist("DELETE") Then
                ' DELETE * FROM t, DELETE t.col FROM t, DELETE(t.col) FROM(t)
                Dim Von = Oben(T, "FROM")
                T.RemoveRange(1, Von - 1)
                If T.Count > 2 AndAlso T(2).Text = "(" Then
                    T.RemoveAt(Schliessend(T, 2)) : T.RemoveAt(2)
                End If
                Return L.Ausfuehren(Text(T))
            End If
            If T(0).Ist("UPDATE") Then Return Aendern(L, T)
            If T(0).Ist("SELECT") AndAlso Oben(T, "INTO") > 0 Then Return NeueTabelle(L, T, Oben(T, "INTO"))
            If T(0).Ist("INSERT") AndAlso T.Count > 3 Then
                Dim Nach = If(T(3).Text = ".", 5, 3)
                If Nach < T.Count AndAlso T(Nach).Ist("SELECT") Then Return NachNamen(L, T, Nach)
            End If
            If T(0).Ist("DROP") Then L.Verbindung.LeserZuruecksetzen()
            ' Every other statement goes to SQLite as tokenized, with no type or literal
            ' translation. A Jet COUNTER column becomes an ordinary column without AutoNumber, and
            ' a #...# date literal is not understood.
            Return L.Ausfuehren(Text(T))
        End Function

        ' Jet fills INSERT INTO t SELECT ... without a column list by column name; SQLite goes by position.
        Private Function NachNamen(L As Lauf, T As List(Of Tok), Nach As Integer) As Integer
            Dim Auswahl = Text(T.Skip(Nach))
            Dim Ziel = L.Spalten(T, 2)
            Dim Namen As New List(Of String)
            Using Cmd = L.Befehl(Auswahl)
                Using R = Cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                    For I = 0 To R.FieldCount - 1
                        Dim N = R.GetName(I)
                        ' Selected columns whose names the target lacks are dropped without error,
                        ' and so are repeated names. Jet rejects an INSERT INTO that names an
                        ' unknown field, but here the error only comes when no name matches at
                        ' all.
                        If Ziel.Any(Function(s) s.Name.Equals(N, StringComparison.OrdinalIgnoreCase)) AndAlso
                           Not Namen.Contains(N, StringComparer.OrdinalIgnoreCase) Then Namen.Add(N)
                    Next
                End Using
            End Using
            If Namen.Count = 0 Then Throw New InvalidOperationException("Die INSERT INTO-Anweisung enthält keinen Feldnamen der Tabelle " & T(2).Name & ".")
            Dim Liste = String.Join(",", Namen.Select(Function(n) "[" & n & "]"))
            Return L.Ausfuehren("INSERT INTO " & Text(T.Take(Nach).Skip(2)) & " (" & Liste & ") SELECT " & Liste & " FROM (" & Auswahl & ")")
        End Function

        ' SELECT ... INTO t [FROM ...]: a new table with the column types of the selection.
        Private Function NeueTabelle(L As Lauf, T As List(Of Tok), Into As Integer) As Integer
            Dim Name = T(Into + 1).Text
            Dim Liste = T.Skip(1).Take(Into - 1).ToList()
            Dim Auswahl = Text(T.Take(Into)) & " " & Text(T.Skip(Into + 2))
            Dim Ausdruecke = Teile(Liste)
            Dim Felder As New List(Of String)
            Using Cmd = L.Befehl(Auswahl)
                Using R = Cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                    For I = 0 To R.FieldCount - 1
                        Dim Typ = ""
                        Try
                            Typ = R.GetDataTypeName(I)
                        Catch
                        End Try
                        If Typ = "" OrElse Typ = "Object" Then
                            Typ = ""
                            If Ausdruecke.Count = R.FieldCount AndAlso Ausdruecke(I).Count > 0 Then
                                Dim A = Ausdruecke(I)(0)
                                If A.Art = "z"c OrElse (A.Text = "-" AndAlso Ausdruecke(I).Count > 1 AndAlso Ausdruecke(I)(1).Art = "z"c) Then Typ = "INTEGER"
                                If A.Ist("CDate") Then Typ = "DATETIME"
                                If A.Art = "s"c Then Typ = "TEXT"
                            End If
                        End If
                        If Typ.ToUpperInvariant().Contains("CHAR") OrElse Typ.ToUpperInvariant().Contains("TEXT") Then Typ &= " COLLATE NOCASE"
                        Felder.Add("[" & R.GetName(I) & "] " & Typ)
                    Next
                End Using
            End Using
            L.Ausfuehren("CREATE TABLE " & Name & " (" & String.Join(", ", Felder) & ")")
            Return L.Ausfuehren("INSERT INTO " & Name & " " & Auswahl)
        End Function

        ' UPDATE: qualified SET targets lose their table; UPDATE a INNER JOIN b ON .. SET .. becomes one
        ' UPDATE t SET .. FROM <the other tables> WHERE <join conditions> AND <where> per table set.
        Private Function Aendern(L As Lauf, T As List(Of Tok)) As Integer
            Dim SetAb = Oben(T, "SET")
            Dim WhereAb = Oben(T, "WHERE", SetAb)
            Dim Verbund = T.Skip(1).Take(SetAb - 1).ToList()
            Dim Zuweisungen = Teile(T.Skip(SetAb + 1).Take(If(WhereAb < 0, T.Count, WhereAb) - SetAb - 1).ToList())
            Dim Bedingung = If(WhereAb < 0, "", Text(T.Skip(WhereAb + 1)))
            If Not Verbund.Any(Function(x) x.Ist("JOIN")) Then
                Return L.Ausfuehren("UPDATE " & Text(Verbund) & " SET " & String.Join(", ", Zuweisungen.Select(Function(z) Zuweisung(z))) & If(WhereAb < 0, "", " WHERE " & Bedingung))
            End If
            ' Tables and ON conditions of the join (all INNER).
            Dim Tabellen As New List(Of Tok)
            Dim Bedingungen As New List(Of String)
            Dim I = 0
            While I < Verbund.Count
                Dim X = Verbund(I)
                If X.Ist("ON") Then
                    Dim Tiefe = 0, K = I + 1
                    While K < Verbund.Count
                        If Verbund(K).Text = "(" Then Tiefe += 1
                        If Verbund(K).Text = ")" Then
                            If Tiefe = 0 Then Exit While
                            Tiefe -= 1
                        End If
                        If Tiefe = 0 AndAlso Verbund(K).Ist("INNER", "LEFT", "RIGHT", "JOIN") Then Exit While
                        K += 1
                    End While
                    Bedingungen.Add("(" & Text(Verbund.Skip(I + 1).Take(K - I - 1)) & ")")
                    I = K
                    Continue While
                End If
                ' LEFT and RIGHT are skipped as plain words, so an outer join in an UPDATE runs as
                ' an inner one. Target rows without a partner are left unchanged, whereas Jet's
                ' outer-join update still reaches the rows of the preserved side.
                If (X.Art = "w"c OrElse X.Art = "k"c) AndAlso Not X.Ist("INNER", "LEFT", "RIGHT", "OUTER", "JOIN") Then Tabellen.Add(X)
                I += 1
            End While
            If Bedingung <> "" Then Bedingungen.Add("(" & Bedingung & ")")
            ' The SET targets, grouped by their table in the order they come.
            Dim Gruppen As New List(Of KeyValuePair(Of Tok, List(Of String)))
            For Each Z In Zuweisungen
                Dim Gleich = Z.FindIndex(Function(x) x.Text = "=")
                Dim Tabelle As Tok = Nothing
                If Gleich = 3 AndAlso Z(1).Text = "." Then
                    Tabelle = Tabellen.FirstOrDefault(Function(x) x.Name.Equals(Z(0).Name, StringComparison.OrdinalIgnoreCase))
                Else
                    Dim Feld = Z(Gleich - 1).Name
                    Tabelle = Tabellen.FirstOrDefault(Function(x) JetSql.Spalten(L.Db, "main", x.Name).Any(Function(s) s.Name.Equals(Feld, StringComparison.OrdinalIgnoreCase)))
                End If
                If Tabelle Is Nothing Then Throw New InvalidOperationException("Unbekanntes Feld in SET: " & Text(Z))
                Dim Gruppe = Gruppen.FirstOrDefault(Function(g) g.Key Is Tabelle)
                If Gruppe.Key Is Nothing Then
                    Gruppe = New KeyValuePair(Of Tok, List(Of String))(Tabelle, New List(Of String))
                    Gruppen.Add(Gruppe)
                End If
                Gruppe.Value.Add(Zuweisung(Z))
            Next
            Dim Summe = 0
            For Each G In Gruppen
                Dim Andere = Tabellen.Where(Function(x) x IsNot G.Key).Select(Function(x) x.Text)
                Summe += L.Ausfuehren("UPDATE " & G.Key.Text & " SET " & String.Join(", ", G.Value) & " FROM " & String.Join(", ", Andere) &
                                      " WHERE " & String.Join(" AND ", Bedingungen))
            Next
            Return Summe
        End Function

        ' col = value, without the table before the column.
        Private Function Zuweisung(Z As List(Of Tok)) As String
            Dim Gleich = Z.FindIndex(Function(x) x.Text = "=")
            Return Z(Gleich - 1).Text & " = " & Text(Z.Skip(Gleich + 1))
        End Function

    End Module

End Namespace
