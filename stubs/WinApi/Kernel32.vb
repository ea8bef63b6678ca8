' Stand-in for the kernel32 INI profile functions (GetPrivateProfileString/WritePrivateProfileString) as managed code.
Imports System.IO
Imports System.Text

Namespace Global.Kernel32
    Public Delegate Function ProfilLesen(ByVal Sektion As String, ByVal Schlüssel As String, ByVal StandardWert As String, ByRef Rückgabe As String, ByVal Größe As Integer, ByVal Datei As String) As Integer
    Public Delegate Function ProfilSchreiben(ByVal Sektion As String, ByVal Schlüssel As String, ByVal Wert As String, ByVal Datei As String) As Integer

    ''' <summary>
    ''' Windows rules: sections and keys compare case-insensitively, keys and values are trimmed,
    ''' one pair of surrounding quotes is dropped, a missing key gives the default. Files are UTF-8,
    ''' as Mono's VB file functions (Ini.IniKlarieren) read and write them.
    ''' </summary>
    Public Class Profil
        Private Shared ReadOnly Kodierung As Encoding = New UTF8Encoding(False)

        Public Shared Function GetPrivateProfileString(ByVal Sektion As String, ByVal Schlüssel As String, ByVal StandardWert As String, ByRef Rückgabe As String, ByVal Größe As Integer, ByVal Datei As String) As Integer
            Dim Wert As String = If(StandardWert, "").Trim()
            Dim Zeilen As List(Of String) = Lese(Datei)
            ' A null section or key gives the default here, unlike Windows, which returns all
            ' section names or all keys of the section in that case.
            Dim Zeile As Integer = Suche(Zeilen, Sektion, Schlüssel)
            If Zeile >= 0 Then
                Wert = Zeilen(Zeile).Substring(Zeilen(Zeile).IndexOf("="c) + 1).Trim()
                If Wert.Length >= 2 AndAlso (Wert(0) = """"c OrElse Wert(0) = "'"c) AndAlso Wert(Wert.Length - 1) = Wert(0) Then Wert = Wert.Substring(1, Wert.Length - 2)
            End If
            If Wert.Length > Größe - 1 Then Wert = Wert.Substring(0, Math.Max(Größe - 1, 0))
            Rückgabe = Wert
            Return Wert.Length
        End Function

        ''' <summary>Value Nothing deletes the key; the file and its folder are made when missing.</summary>
        Public Shared Function WritePrivateProfileString(ByVal Sektion As String, ByVal Schlüssel As String, ByVal Wert As String, ByVal Datei As String) As Integer
            ' A null key returns 0 and changes nothing here, unlike Windows, which deletes the
            ' whole section.
            If Sektion Is Nothing OrElse Schlüssel Is Nothing OrElse String.IsNullOrEmpty(Datei) Then Return 0
            Dim Zeilen As List(Of String) = Lese(Datei)
            Dim Zeile As Integer = Suche(Zeilen, Sektion, Schlüssel)
            Dim NeueZeile As String = Schlüssel.Trim() & "=" & Wert
            If Zeile >= 0 Then
                If Wert Is Nothing Then Zeilen.RemoveAt(Zeile) Else Zeilen(Zeile) = NeueZeile
            ElseIf Wert IsNot Nothing Then
                Dim Start As Integer = SektionsZeile(Zeilen, Sektion)
                If Start < 0 Then
                    Zeilen.Add("[" & Sektion & "]")
                    Zeilen.Add(NeueZeile)
                Else
                    ' Behind the section's last entry, before the blank lines that follow it.
                    Dim Ende As Integer = Start + 1
                    While Ende < Zeilen.Count AndAlso Not Zeilen(Ende).Trim().StartsWith("[")
                        Ende += 1
                    End While
                    While Ende > Start + 1 AndAlso Zeilen(Ende - 1).Trim() = ""
                        Ende -= 1
                    End While
                    Zeilen.Insert(Ende, NeueZeile)
                End If
            End If
            Dim Ordner As String = Path.GetDirectoryName(Path.GetFullPath(Datei))
            If Not Directory.Exists(Ordner) Then Directory.CreateDirectory(Ordner)
            File.WriteAllText(Datei, String.Join(vbCrLf, Zeilen) & vbCrLf, Kodierung)
            Return 1
        End Function

        Private Shared Function Lese(ByVal Datei As String) As List(Of String)
            If String.IsNullOrEmpty(Datei) OrElse Not File.Exists(Datei) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(Datei, Kodierung))
        End Function

        Private Shared Function SektionsZeile(ByVal Zeilen As List(Of String), ByVal Sektion As String) As Integer
            Return Zeilen.FindIndex(Function(z) z.Trim().StartsWith("[") AndAlso z.Trim().EndsWith("]") AndAlso String.Equals(z.Trim().Trim("["c, "]"c).Trim(), Sektion.Trim(), StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Index of the key's line inside the section, or -1.</summary>
        Private Shared Function Suche(ByVal Zeilen As List(Of String), ByVal Sektion As String, ByVal Schlüssel As String) As Integer
            If Sektion Is Nothing OrElse Schlüssel Is Nothing Then Return -1
            Dim Start As Integer = SektionsZeile(Zeilen, Sektion)
            If Start < 0 Then Return -1
            For i As Integer = Start + 1 To Zeilen.Count - 1
                Dim z As String = Zeilen(i).Trim()
                If z.StartsWith("[") Then Exit For
                If z.Contains("=") AndAlso String.Equals(z.Substring(0, z.IndexOf("="c)).Trim(), Schlüssel.Trim(), StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class
End Namespace
