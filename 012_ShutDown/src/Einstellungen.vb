Imports Dallemex
Public Class Einstellungen
    ' The settings ShutDown reads: [Ausschalten] <weekday as Format(Now, "ddd")> = True turns Energiesparen into Herunterfahren on that day;
    ' [ShutDown] Prozesse (running ones block Schlafen) and ProzesseBeenden (ended before Energiesparen), each a ";" list.

    Private Sub Einstellungen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each Tag As String In Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
            Wochentage.Items.Add(Tag, CBool(Ini.IniLese("Ausschalten", Tag, False)))
        Next
        Prozesse.Text = Ini.IniLese("ShutDown", "Prozesse", "")
        ProzesseBeenden.Text = Ini.IniLese("ShutDown", "ProzesseBeenden", "")
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        For i As Integer = 0 To Wochentage.Items.Count - 1
            Ini.IniSchreibe("Ausschalten", Wochentage.Items(i), Wochentage.GetItemChecked(i))
        Next
        Ini.IniSchreibe("ShutDown", "Prozesse", Prozesse.Text)
        Ini.IniSchreibe("ShutDown", "ProzesseBeenden", ProzesseBeenden.Text)
        DialogResult = DialogResult.OK
    End Sub
End Class
