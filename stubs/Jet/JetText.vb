' Stand-in for Jet's text driver ([Text;DATABASE=dir].[file.csv]): reads the file as the schema.ini in its folder describes it.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace OleDb

    Friend Module JetText

        Private Zaehler As Integer

        ' Reads Datei from the folder named by DATABASE= in Quelle into a temp table and gives its name: the columns and
        ' types (Long, Double, DateTime, else text) of its schema.ini section, the separator of Format=Delimited(x).
        Friend Function Lesen(Db As SqliteConnection, Quelle As String, Datei As String) As String
            Dim Ordner = ""
            For Each Teil In Quelle.Split(";"c)
                If Teil.Trim().StartsWith("DATABASE=", StringComparison.OrdinalIgnoreCase) Then Ordner = Teil.Trim().Substring(9)
            Next
            Ordner = JetDatei.Pfad(Ordner.TrimEnd("\"c, "/"c) & "\")
            ' schema.ini, with Jet's defaults where it is silent.
            Dim Trenner = ",", Begrenzer = """", Kopf = True
            Dim Spalten As New List(Of String())
            Dim Abschnitt = False
            ' The schema.ini must exist here, because File.ReadAllLines throws when it is missing,
            ' whereas Jet's text driver then falls back on its registry defaults and guesses the
            ' columns itself.
            For Each Roh In File.ReadAllLines(Ordner & "schema.ini", Encoding.Default)
                Dim Zeile = Roh.Trim()
                If Zeile.StartsWith("[") Then
                    Abschnitt = Zeile.Trim("["c, "]"c).Trim().Equals(Datei, StringComparison.OrdinalIgnoreCase)
                    Continue For
                End If
                Dim Gleich = Zeile.IndexOf("="c)
                If Not Abschnitt OrElse Gleich < 1 Then Continue For
                Dim Schluessel = Zeile.Substring(0, Gleich).Trim().ToLowerInvariant(), Wert = Zeile.Substring(Gleich + 1).Trim()
                ' Only Format=Delimited(x) changes the separator, so TabDelimited and FixedLength,
                ' which Jet also reads, leave it a comma in this stub.
                If Schluessel = "format" AndAlso Wert.StartsWith("Delimited(", StringComparison.OrdinalIgnoreCase) Then Trenner = Wert.Substring(10, 1)
                If Schluessel = "colnameheader" Then Kopf = Wert.Equals("True", StringComparison.OrdinalIgnoreCase)
                ' ColN=name Type [Width n]
                If Schluessel.StartsWith("col") AndAlso Integer.TryParse(Schluessel.Substring(3), Nothing) Then Spalten.Add(Wert.Split(" "c))
            Next
            Dim Inhalt = File.ReadAllText(Ordner & Datei, Encoding.Default).Replace(vbCrLf, vbLf).Split(ChrW(10)).ToList()
            If Inhalt.Count > 0 AndAlso Inhalt.Last() = "" Then Inhalt.RemoveAt(Inhalt.Count - 1)
            If Kopf AndAlso Inhalt.Count > 0 Then Inhalt.RemoveAt(0)
            ' i whole number, r number, d date, t text
            Dim Arten As New List(Of Char)
            For Each S In Spalten
                Dim Typ = If(S.Length > 1, S(1).ToUpperInvariant(), "")
                ' Only Long, Double and DateTime keep a type, while Jet's other schema.ini types,
                ' such as Integer, Short, Currency, Single and Bit, become text here.
                Arten.Add(If(Typ = "LONG", "i"c, If(Typ = "DOUBLE", "r"c, If(Typ = "DATETIME", "d"c, "t"c))))
            Next
            Zaehler += 1
            Dim Tabelle = "jetcsv" & Zaehler
            Dim Deklaration As New Dictionary(Of Char, String) From {{"i"c, "INTEGER"}, {"r"c, "DOUBLE"}, {"d"c, "DATETIME"}, {"t"c, "TEXT COLLATE NOCASE"}}
            Befehl(Db, "CREATE TEMP TABLE " & Tabelle & " (" & String.Join(", ", Spalten.Select(Function(s, i) "[" & s(0) & "] " & Deklaration(Arten(i)))) & ")")
            Befehl(Db, "BEGIN")
            Try
                Using Cmd As New SqliteCommand("INSERT INTO " & Tabelle & " VALUES (" & String.Join(",", Spalten.Select(Function(s, i) "@p" & i)) & ")", Db)
                    For Each Zeile In Inhalt
                        Dim Werte = Felder(Zeile, Trenner, Begrenzer)
                        Cmd.Parameters.Clear()
                        For I = 0 To Spalten.Count - 1
                            Cmd.Parameters.AddWithValue("@p" & I, Wert(If(I < Werte.Count, Werte(I), Nothing), Arten(I)))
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

        Private Function Wert(Text As String, Art As Char) As Object
            If Text Is Nothing OrElse Text.Trim() = "" Then Return DBNull.Value
            Dim Zahl As Double
            Select Case Art
                Case "t"c
                    Return Text
                Case "d"c
                    Dim D = JetWerte.Datum(Text)
                    Return If(D Is Nothing, CObj(DBNull.Value), JetWerte.Text(D.Value))
                Case Else
                    If Not Double.TryParse(Text.Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, Zahl) AndAlso
                       Not Double.TryParse(Text.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, Zahl) Then Return DBNull.Value
                    If Art = "i"c Then Return CLng(Zahl)
                    Return Zahl
            End Select
        End Function

    End Module

End Namespace
