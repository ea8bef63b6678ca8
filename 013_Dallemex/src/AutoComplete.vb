' Keeps a per-form, per-text-box history of entered texts for the box's suggest-and-append
' autocomplete list. Holen adds the stored history to the box's custom source. Speichern puts the
' box's current text in front of that history and writes it back. Both use the key "AutoComplete"
' plus the box name in the form's section, store entries as quoted strings joined by semicolons,
' and swallow every error.
Option Explicit On
Option Strict On
Option Compare Binary


Public Class AutoComplete

    Public Shared Sub Holen(ByVal FormularName As String, ByVal Textfeld As TextBox)
        Try
            Textfeld.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Textfeld.AutoCompleteSource = AutoCompleteSource.CustomSource
            ' Splitting on quote-semicolon-quote leaves a stray quote on the first and last
            ' entries, which the Replace below strips.
            Dim InhaltListe() As String = Split(CStr(Ini.IniLese(FormularName, "AutoComplete" & Textfeld.Name, "", "")), Chr(34) & ";" & Chr(34))
            For Each s As String In InhaltListe
                If Trim(s) <> "" Then
                    s = Replace(s, Chr(34), "")
                    Textfeld.AutoCompleteCustomSource.Add(s)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub Speichern(ByVal FormularName As String, ByVal Textfeld As TextBox)
        Try
            Dim NeueListe(0) As String
            Dim InhaltListe() As String = Split(CStr(Ini.IniLese(FormularName, "AutoComplete" & Textfeld.Name, "", "")), Chr(34) & ";" & Chr(34))
            NeueListe(0) = Textfeld.Text
            For Each s As String In InhaltListe
                If Trim(s) <> "" Then
                    s = Replace(s, Chr(34), "")
                    ReDim Preserve NeueListe(NeueListe.Length)
                    NeueListe(NeueListe.Length - 1) = s
                End If
            Next
            Dim AnzahlNeueListe As Long
            Dim Resultat As String = Chr(34) & Textfeld.Text & Chr(34)
            For Each s As String In NeueListe
                ' Entries equal to the current text, ignoring case and outer spaces, are dropped,
                ' including NeueListe(0) itself, so the current text appears only once, at the
                ' front.
                If LCase(Trim(Textfeld.Text)) <> LCase(Trim(s)) Then
                    Resultat = Resultat & ";" & Chr(34) & s & Chr(34)
                    AnzahlNeueListe += 1
                End If
                ' The check follows the append, so the 51st older entry is still written: the
                ' value holds the current text plus at most 51 others.
                If AnzahlNeueListe > 50 Then Exit For
            Next
            Resultat = Trim(Resultat)
            If Resultat <> "" Then
                Ini.IniSchreibe(FormularName, "AutoComplete" & Textfeld.Name, Resultat, "")
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
