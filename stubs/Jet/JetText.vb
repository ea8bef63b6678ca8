' Stand-in for Jet's text driver ([Text;DATABASE=dir].[file.csv]): reads the file as the schema.ini in its folder describes it.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace OleDb

    Friend Module JetText

        Private Zaehler As Integer

        ' Reads Datei from the folder named by DATABASE= in Quelle into a temp table and gives its name.
        ' Column types: those of schema.ini, else those of the same-named columns of Ziel (the table filled), else text.
        Friend Function Lesen(Db As SqliteConnection, Quelle As String, Datei As String, Ziel As List(Of Spalte)) As String
            Dim Ordner = ""
            For Each Teil In Quelle.Split(";"c)
                If Teil.Trim().StartsWith("DATABASE=", StringComparison.OrdinalIgnoreCase) Then Ordner = Teil.Trim().Substring(9)
            Next
            Ordner = JetDatei.Pfad(Ordner.TrimEnd("\"c, "/"c) & "\")
            ' schema.ini, with Jet's defaults where it is silent.
            Dim Trenner = ",", Begrenzer = """", Kopf = True, Datumsformat As String = Nothing, Komma As String = Nothing
            Dim Zeichensatz = Encoding.Default
            Dim Spalten As New List(Of String())
            Dim Ini = Ordner & "schema.ini"
            If File.Exists(Ini) Then
                Dim Abschnitt = False
                For Each Roh In File.ReadAllLines(Ini, Encoding.Default)
                    Dim Zeile = Roh.Trim()
                    If Zeile.StartsWith("[") Then
                        Abschnitt = Zeile.Trim("["c, "]"c).Trim().Equals(Datei, StringComparison.OrdinalIgnoreCase)
                        Continue For
                    End If
                    Dim Gleich = Zeile.IndexOf("="c)
                    If Not Abschnitt OrElse Gleich < 1 Then Continue For
                    Dim Schluessel = Zeile.Substring(0, Gleich).Trim().ToLowerInvariant(), Wert = Zeile.Substring(Gleich + 1).Trim()
                    Select Case Schluessel
                        Case "format"
                            If Wert.Equals("TabDelimited", StringComparison.OrdinalIgnoreCase) Then Trenner = vbTab
                            If Wert.Equals("CSVDelimited", StringComparison.OrdinalIgnoreCase) Then Trenner = ","
                            If Wert.StartsWith("Delimited(", StringComparison.OrdinalIgnoreCase) Then Trenner = Wert.Substring(10, 1)
                        Case "colnameheader" : Kopf = Wert.Equals("True", StringComparison.OrdinalIgnoreCase)
                        Case "textdelimiter" : Begrenzer = If(Wert.Equals("none", StringComparison.OrdinalIgnoreCase), "", Wert.Trim(""""c).Substring(0, 1))
                        Case "datetimeformat" : Datumsformat = Wert.Trim(""""c).Replace("m", "M").Replace("n", "m").Replace("h", "H")
                        Case "decimalsymbol" : Komma = Wert
                        Case "characterset"
                            Dim Nummer As Integer
                            If Wert.Equals("OEM", StringComparison.OrdinalIgnoreCase) Then Zeichensatz = Encoding.GetEncoding(850)
                            If Wert.Equals("UNICODE", StringComparison.OrdinalIgnoreCase) Then Zeichensatz = Encoding.Unicode
                            If Integer.TryParse(Wert, Nummer) Then Zeichensatz = Encoding.GetEncoding(Nummer)
                        Case Else
                            If Schluessel.StartsWith("col") AndAlso Integer.TryParse(Schluessel.Substring(3), Nothing) Then
                                ' ColN=name Type [Width n]; a name with blanks stands in quotes.
                                Dim Name As String, Rest As String
                                If Wert.StartsWith("""") Then
                                    Name = Wert.Substring(1, Wert.IndexOf(""""c, 1) - 1) : Rest = Wert.Substring(Name.Length + 2).Trim()
                                Else
                                    Dim Blank = Wert.IndexOf(" "c)
                                    Name = If(Blank < 0, Wert, Wert.Substring(0, Blank)) : Rest = If(Blank < 0, "", Wert.Substring(Blank + 1).Trim())
                                End If
                                Spalten.Add({Name, Rest.Split(" "c)(0)})
                            End If
                    End Select
                Next
            End If
            Dim Inhalt = File.ReadAllText(Ordner & Datei, Zeichensatz).Replace(vbCrLf, vbLf).Split(ChrW(10)).ToList()
            If Inhalt.Count > 0 AndAlso Inhalt.Last() = "" Then Inhalt.RemoveAt(Inhalt.Count - 1)
            If Kopf AndAlso Inhalt.Count > 0 Then
                Dim Namen = Felder(Inhalt(0), Trenner, Begrenzer)
                If Spalten.Count = 0 Then Spalten.AddRange(Namen.Select(Function(n) {If(n, ""), ""}))
                Inhalt.RemoveAt(0)
            End If
            If Spalten.Count = 0 Then
                For I = 1 To If(Inhalt.Count = 0, 1, Felder(Inhalt(0), Trenner, Begrenzer).Count)
                    Spalten.Add({"F" & I, ""})
                Next
            End If
            ' b Yes/No, i whole number, r number, d date, t text
            Dim Arten As New List(Of Char)
            For Each S In Spalten
                Dim Typ = S(1).ToUpperInvariant()
                If Typ = "" AndAlso Ziel IsNot Nothing Then
                    Dim Z = Ziel.FirstOrDefault(Function(x) x.Name.Equals(S(0), StringComparison.OrdinalIgnoreCase))
                    If Z IsNot Nothing Then Typ = Z.Typ
                End If
                If Typ = "BIT" OrElse Typ.Contains("BOOL") Then
                    Arten.Add("b"c)
                ElseIf Typ.Contains("INT") OrElse Typ = "BYTE" OrElse Typ = "SHORT" OrElse Typ = "LONG" Then
                    Arten.Add("i"c)
                ElseIf Typ = "CURRENCY" OrElse Typ = "SINGLE" OrElse Typ.Contains("DOUB") OrElse Typ.Contains("FLOA") OrElse Typ.Contains("REAL") OrElse Typ.Contains("DEC") OrElse Typ.Contains("NUM") Then
                    Arten.Add("r"c)
                ElseIf Typ.Contains("DATE") OrElse Typ.Contains("TIME") Then
                    Arten.Add("d"c)
                Else
                    Arten.Add("t"c)
                End If
            Next
            Zaehler += 1
            Dim Tabelle = "jetcsv" & Zaehler
            Dim Deklaration As New Dictionary(Of Char, String) From {{"b"c, "BOOLEAN"}, {"i"c, "INTEGER"}, {"r"c, "DOUBLE"}, {"d"c, "DATETIME"}, {"t"c, "TEXT COLLATE NOCASE"}}
            Befehl(Db, "CREATE TEMP TABLE " & Tabelle & " (" & String.Join(", ", Spalten.Select(Function(s, i) "[" & s(0) & "] " & Deklaration(Arten(i)))) & ")")
            Dim Kultur = CultureInfo.CurrentCulture
            If Komma IsNot Nothing Then
                Kultur = CType(CultureInfo.InvariantCulture.Clone(), CultureInfo)
                Kultur.NumberFormat.NumberDecimalSeparator = Komma
            End If
            Befehl(Db, "BEGIN")
            Try
                Using Cmd As New SqliteCommand("INSERT INTO " & Tabelle & " VALUES (" & String.Join(",", Spalten.Select(Function(s, i) "@p" & i)) & ")", Db)
                    For Each Zeile In Inhalt
                        Dim Werte = Felder(Zeile, Trenner, Begrenzer)
                        Cmd.Parameters.Clear()
                        For I = 0 To Spalten.Count - 1
                            Cmd.Parameters.AddWithValue("@p" & I, Wert(If(I < Werte.Count, Werte(I), Nothing), Arten(I), Datumsformat, Kultur))
                        Next
                        Cmd.ExecuteNonQuery()
                    Next
                End Using
            Finally
                Befehl(Db, "COMMIT")
            End Try
            Return Tabelle
        End Function

        Private Sub Befehl(Db As SqliteConnection, Sql As String)
            Using Cmd As New SqliteCommand(Sql, Db)
                Cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' A field in Begrenzer ends at a Begrenzer before the separator or the line end; "" in it is one ". Empty is Null.
        Private Function Felder(Zeile As String, Trenner As String, Begrenzer As String) As List(Of String)
            Dim Liste As New List(Of String)
            Dim I = 0
            Do
                Dim Feld As New StringBuilder
                If Begrenzer <> "" AndAlso I < Zeile.Length AndAlso Zeile(I) = Begrenzer(0) Then
                    I += 1
                    While I < Zeile.Length
                        If Zeile(I) = Begrenzer(0) Then
                            If I + 1 < Zeile.Length AndAlso Zeile(I + 1) = Begrenzer(0) Then
                                Feld.Append(Begrenzer) : I += 2 : Continue While
                            End If
                            If I + 1 >= Zeile.Length OrElse Zeile(I + 1) = Trenner(0) Then I += 1 : Exit While
                        End If
                        Feld.Append(Zeile(I)) : I += 1
                    End While
                Else
                    Dim Ende = Zeile.IndexOf(Trenner(0), I)
                    If Ende < 0 Then Ende = Zeile.Length
                    Feld.Append(Zeile.Substring(I, Ende - I))
                    I = Ende
                End If
                Liste.Add(If(Feld.Length = 0, Nothing, Feld.ToString()))
                If I >= Zeile.Length Then Exit Do
                I += 1
            Loop
            Return Liste
        End Function

        Private Function Wert(Text As String, Art As Char, Datumsformat As String, Kultur As CultureInfo) As Object
            If Text Is Nothing OrElse Text.Trim() = "" Then Return DBNull.Value
            Dim Zahl As Double
            Select Case Art
                Case "t"c
                    Return Text
                Case "d"c
                    Dim D = JetWerte.Datum(Text, Datumsformat)
                    Return If(D Is Nothing, CObj(DBNull.Value), JetWerte.Text(D.Value))
                Case "b"c
                    Dim T = Text.Trim().ToLowerInvariant()
                    If T = "true" OrElse T = "yes" OrElse T = "ja" OrElse T = "wahr" Then Return -1L
                    If Double.TryParse(T, NumberStyles.Any, CultureInfo.InvariantCulture, Zahl) Then Return If(Zahl <> 0, -1L, 0L)
                    Return 0L
                Case Else
                    If Not Double.TryParse(Text.Trim(), NumberStyles.Any, Kultur, Zahl) AndAlso
                       Not Double.TryParse(Text.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, Zahl) Then Return DBNull.Value
                    If Art = "i"c Then Return CLng(Zahl)
                    Return Zahl
            End Select
        End Function

    End Module

End Namespace
