' Stand-in for Jet's expression service: its text comparison (case-insensitive, umlauts too), Like and the VBA functions the SQL uses.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDb

    ' Jet compares text without regard to case; it replaces SQLite's NOCASE (ASCII only) on every connection.
    <SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
    Friend Class JetVergleich
        Inherits SqliteFunction
        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            ' OrdinalIgnoreCase orders by code point after case folding, so 'Äpfel' sorts after
            ' 'Zebra'; Jet's general sort order puts umlauts beside their base letters instead.
            Return String.Compare(param1, param2, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    ' Jet's Like in ANSI-92 mode (% _ [..]), without regard to case.
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLike
        Inherits SqliteFunction
        Private Shared ReadOnly Muster As New Dictionary(Of String, Regex)
        Public Overrides Function Invoke(args As Object()) As Object
            If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
            Return If(Passt(CStr(args(0)), CStr(args(1))), 1L, 0L)
        End Function
        Private Shared Function Passt(Vorlage As String, Wert As String) As Boolean
            Dim R As Regex = Nothing
            If Not Muster.TryGetValue(Vorlage, R) Then
                Dim S As New StringBuilder("^")
                Dim I = 0
                While I < Vorlage.Length
                    Dim C = Vorlage(I)
                    If C = "%"c Then
                        S.Append(".*")
                    ElseIf C = "_"c Then
                        S.Append(".")
                    ElseIf C = "["c AndAlso Vorlage.IndexOf("]"c, I + 1) > I + 1 Then
                        Dim Ende = Vorlage.IndexOf("]"c, I + 1)
                        Dim Klasse = Vorlage.Substring(I + 1, Ende - I - 1).Replace("\", "\\")
                        If Klasse.StartsWith("!") Then Klasse = "^" & Klasse.Substring(1)
                        S.Append("[" & Klasse & "]")
                        I = Ende
                    Else
                        S.Append(Regex.Escape(C))
                    End If
                    I += 1
                End While
                R = New Regex(S.Append("$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
                Muster(Vorlage) = R
            End If
            Return R.IsMatch(Wert)
        End Function
    End Class

    <SqliteFunction(Name:="Mid", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetMid
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Mid(Convert.ToString(args(0)), CInt(args(1)))
        End Function
    End Class

    ' Left( is a keyword in SQLite; the translation calls it JetLeft.
    <SqliteFunction(Name:="JetLeft", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLeft
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Left(Convert.ToString(args(0)), CInt(args(1)))
        End Function
    End Class

    <SqliteFunction(Name:="DateDiff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetDateDiff
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim A = JetWerte.Datum(args(1)), B = JetWerte.Datum(args(2))
            If A Is Nothing OrElse B Is Nothing Then Return DBNull.Value
            Return DateDiff(CStr(args(0)), A.Value, B.Value)
        End Function
    End Class

    <SqliteFunction(Name:="Hour", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetHour
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim D = JetWerte.Datum(args(0))
            If D Is Nothing Then Return DBNull.Value
            Return CLng(D.Value.Hour)
        End Function
    End Class

    <SqliteFunction(Name:="Minute", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMinute
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim D = JetWerte.Datum(args(0))
            If D Is Nothing Then Return DBNull.Value
            Return CLng(D.Value.Minute)
        End Function
    End Class

    <SqliteFunction(Name:="Second", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetSecond
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim D = JetWerte.Datum(args(0))
            If D Is Nothing Then Return DBNull.Value
            Return CLng(D.Value.Second)
        End Function
    End Class

    <SqliteFunction(Name:="CDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim D = JetWerte.Datum(args(0))
            If D Is Nothing Then Throw New InvalidCastException("CDate: " & Convert.ToString(args(0)))
            ' The result is text in the storage format rather than a date value as in Jet, so it
            ' compares and sorts as text against stored dates and is typed by the column it lands
            ' in.
            Return JetWerte.Text(D.Value)
        End Function
    End Class

    ' Dates are stored as text yyyy-MM-dd HH:mm:ss (Mono.Data.Sqlite reads them back as DateTime).
    Friend Module JetWerte
        Private ReadOnly Formate As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss",
                                                "dd.MM.yyyy HH:mm:ss", "dd.MM.yyyy HH:mm", "dd.MM.yyyy", "d.M.yyyy H:mm:ss", "d.M.yyyy"}

        Friend Function Text(D As Date) As String
            Return D.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Friend Function Datum(Wert As Object) As Date?
            If Wert Is Nothing OrElse TypeOf Wert Is DBNull Then Return Nothing
            If TypeOf Wert Is Date Then Return CDate(Wert)
            Dim S = Convert.ToString(Wert, CultureInfo.InvariantCulture).Trim()
            If S = "" Then Return Nothing
            Dim D As Date
            If Date.TryParseExact(S, Formate, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, D) Then Return D
            ' Jet reads date text by the system locale alone; here fixed formats come first, and
            ' German is a last resort, so text that the current culture rejects may still be read
            ' as a German date.
            If Date.TryParse(S, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, D) Then Return D
            If Date.TryParse(S, CultureInfo.GetCultureInfo("de-DE"), DateTimeStyles.AllowWhiteSpaces, D) Then Return D
            Return Nothing
        End Function
    End Module

End Namespace
