' A settings dialog in which the user picks how often updates are checked for a project. Frequenz
' turns the chosen text into a day count. speichern writes that count and the current time through
' MyLiveUpdate.SaveSettings, in the section named by the Projekt field. The OK button closes the
' form only after a successful save.
Imports Dallemex
Public Class LiveUpdate
    Dim Arbeitsverzeichnis As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Maps the list text to days, so "einmal pro Woche" gives 7, "nie" gives -1 and a start-up
    ''' check gives 0. Any other text shows a hint and returns -99, which the caller treats as
    ''' invalid.
    ''' </summary>
    Public Function Frequenz(ByVal Wert As String) As String
        Select Case Wert
            Case "bei jedem Programmstart"
                Return 0
            Case "einmal pro Woche"
                Return 7
            Case "einmal pro Monat"
                Return 28
            Case "nie"
                Return -1
            Case "einmal am Tag"
                Return 1
            Case Else
                Meldung.Msg("Wählen Sie einen Eintrag aus der Liste", Meldung.Stil.Hinweis, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Return -99
        End Select
    End Function

    Function speichern()
        ' On -99 nothing is stored and False keeps the dialog open. A valid entry is converted
        ' twice but shows no message.
        If Frequenz(FrequenzValue.Text) > -99 Then
            MyLiveUpdate.SaveSettings(Projekt.Text, "Frequenz", Frequenz(FrequenzValue.Text))
            ' Datum records when the setting was saved, next to the frequency.
            MyLiveUpdate.SaveSettings(Projekt.Text, "Datum", Now)
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub LiveUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Arbeitsverzeichnis = MyStrings.Backslash(Application.StartupPath, False, False, False)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If speichern() Then Me.Close()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
