''' <summary>
''' Drives one shared progress window (StatusForm) through a start, step and end cycle. All progress
''' state lives in shared fields, so only one progress can run at a time. Show with Start resets the
''' counters, starts a Stopwatch and sizes the window. Each Setzen step, also reached through
''' Abbruch and SetValue, advances the value, redraws the bar, percentage and counter text, and
''' takes a remaining-time estimate from Zeitmessung. Ende, also reached through Close, hides the
''' window. Start must come first because it creates the Stopwatch that the steps read.
''' </summary>
Public Class Status
    ''' <summary>
    ''' Created once when the class is first used and only hidden between runs, so settings such as
    ''' Icon or TopMost carry over to later runs.
    ''' </summary>
    Public Shared Statusformular As New StatusForm
    ''' <summary>
    ''' The cancel flag is handed back by each step and by Start, and Start and Ende reset it to
    ''' False.
    ''' </summary>
    Public Shared StatusAbbruch As Boolean
    Public Shared MeinStatusText As String = ""
    Public Shared MeinStatusTitel As String = ""
    ''' <summary>
    ''' Holds the ZeigeVonBis Boolean as the text "True" or "False"; the Setzen branch converts it
    ''' back when testing it.
    ''' </summary>
    Public Shared MeinZeigeVonBis As String = ""
    Public Shared MeinVonBisPräfix As String = ""
    Public Shared MeinVonBisSuffix As String = ""
    Public Shared ZeitGemessen As Boolean
    Public Shared Startzeit As Stopwatch
    Public Shared SekundenAlt As Long
    Public Shared ZeitAlt As String
    Public Shared StatusValueMax As Long
    Public Shared StatusValue As Long
    ''' <summary>
    ''' Subtracted from the maximum only in the "x von y" text; for example, Max 100 with
    ''' ZählerDifferenz 1 shows "5 von 99".
    ''' </summary>
    Public Shared Differenz As Integer
    ''' <summary>
    ''' The latest remaining-time estimate in seconds from Zeitmessung, compared with Verzögerung to
    ''' decide when a delayed window appears.
    ''' </summary>
    Public Shared Dauer As Long = 0
    Public Shared VerzögerungStart As Boolean
    Public Shared Verzögerung As Long = 0
    ''' <summary>
    ''' True after Start, so each step adds 1. SetValue turns it off, so later steps keep the given
    ''' value until the next Start.
    ''' </summary>
    Public Shared ValueHochzählen As Boolean = True
    Public Shared StatusIstAktiv As Boolean = False
    Public Shared SchätzungZeigen As Boolean = True

    ''' <summary>
    ''' Show handles only Start, Setzen and Ende; every other name is an alias of one of these.
    ''' Abbruch (-1) and OK (0) are what the Boolean cancel flag becomes when Show returns it as
    ''' this type: True converts to -1 and False to 0.
    ''' </summary>
    Public Enum StatusAktion
        Abbruch = -1
        OK = 0
        Start = 1
        Setzen = 2
        Ende = 3
        Max = Start
        Wert = Setzen
        Schliessen = Ende
        StatusImGange = Start
        Beendet = Setzen
        Initialisierung = Start
        Update = Setzen
        Abschluss = Ende
        StatusStart = Start
        StatusStep = Setzen
        StatusStop = Ende
        Neu = Start
        Weiter = Setzen
        Beenden = Ende
        Zeigen = Start
        Erhöhen = Setzen
        Fertig = Ende
        Starten = Start
        Anzeigen = Start
        Ausblenden = Ende
        AutomatischerModus = Ende
    End Enum

    ''' <summary>
    ''' Performs one ordinary step, including the automatic increment, and reports whether cancel
    ''' was requested.
    ''' </summary>
    Public Shared Function Abbruch() As Boolean
        Call Status.Show(StatusAktion.Setzen)
        Return (StatusAbbruch)
    End Function


    ''' <summary>
    ''' Sets an absolute value instead of counting up; automatic counting stays off afterwards until
    ''' the next Start.
    ''' </summary>
    Public Shared Function SetValue(ByVal Value As Long)
        Status.ValueHochzählen = False
        StatusValue = Value
        Call Status.Show(StatusAktion.Setzen)
        Return (StatusAbbruch)
    End Function

    ''' <summary>
    ''' Returns StatusAbbruch converted to StatusAktion, which is Abbruch when cancelled and OK
    ''' otherwise; the Ende branch returns nothing and so yields OK. Start reads every parameter,
    ''' while Setzen reads only StatusText.
    ''' </summary>
    Public Shared Function Show(Optional ByVal Aktion As StatusAktion = StatusAktion.Setzen, Optional ByVal Max As Long = 100, Optional ByVal StatusText As String = "", Optional ByVal StatusTitel As String = "Status", Optional ByVal ZeigeVonBis As Boolean = False, Optional ByVal VonBisPräfix As String = "", Optional ByVal VonBisSuffix As String = "", Optional ByVal Abbrechen As Boolean = False, Optional ByVal ZählerDifferenz As Integer = 0, Optional ByVal FormIcon As Object = Nothing, Optional ByVal TopMost As Boolean = False, Optional ByVal AnzeigeVerzögerung As Long = 0, Optional ByVal ZeigeZeitSchätzung As Boolean = True) As StatusAktion
        Dim StatusProzent As String
        ' Window height is built up from 5: plus the bar panel and 35, plus the text line when
        ' text or a counter is shown, plus the cancel panel. Example: a 20-pixel panel, a 15-pixel
        ' text line and a 30-pixel cancel panel give 5 + 55 + 15 + 30 = 105.
        Dim StatusFenstergröße As Long = 5

        Select Case Aktion
            Case StatusAktion.Start
                Status.StatusIstAktiv = True
                Status.ValueHochzählen = True
                Status.Differenz = ZählerDifferenz
                Status.SekundenAlt = 0
                Status.ZeitAlt = ""
                Status.StatusAbbruch = False
                ' A new Stopwatch for each run restarts the elapsed time that Zeitmessung
                ' extrapolates from.
                Status.Startzeit = New Stopwatch
                Status.Startzeit.Reset()
                Status.Startzeit.Start()
                Status.StatusValueMax = Max
                Status.StatusValue = 0
                Status.Statusformular.StatusBar.Width = 0

                ' Berchnung der Statusgröße
                StatusFenstergröße += Status.Statusformular.StatusBarPanel.Height + 35

                Status.MeinStatusTitel = StatusTitel
                Status.MeinStatusText = StatusText
                Status.MeinZeigeVonBis = ZeigeVonBis
                Status.MeinVonBisPräfix = VonBisPräfix
                Status.MeinVonBisSuffix = VonBisSuffix

                If StatusText <> "" Or ZeigeVonBis Then
                    'Platz für Statustext lassen
                    Status.Statusformular.StatusText.Text = StatusText
                    Status.Statusformular.StatusText.Text = Trim(Status.Statusformular.StatusText.Text)
                    Status.Statusformular.StatusText.Visible = True
                    StatusFenstergröße += Status.Statusformular.StatusText.Height
                Else
                    Status.Statusformular.StatusText.Visible = False
                End If

                Status.Statusformular.ButtonAbbrechen.Enabled = Abbrechen
                ' BereicAbbrechen lassen
                StatusFenstergröße += Status.Statusformular.PanelAbbrechen.Height


                ' Titel setzen

                Status.Statusformular.Text = "  " & StatusTitel

                Status.Statusformular.Height = StatusFenstergröße 'InkBreiteTitelleiste

                If Not IsNothing(FormIcon) Then Status.Statusformular.Icon = FormIcon
                If TopMost Then Status.Statusformular.TopMost = TopMost

                ' With a delay, the window stays hidden; Setzen shows it once the remaining-time
                ' estimate reaches the delay in seconds.
                If AnzeigeVerzögerung > 0 Then
                    Status.VerzögerungStart = True
                    Status.Verzögerung = AnzeigeVerzögerung
                Else
                    Status.VerzögerungStart = False
                    Status.Statusformular.Show()
                End If

                Status.SchätzungZeigen = ZeigeZeitSchätzung
                Application.DoEvents()
                Return Status.StatusAbbruch
            Case StatusAktion.Setzen
                Try
                    Status.StatusIstAktiv = True
                    If Status.ValueHochzählen Then Status.StatusValue += 1
                    ' Bar width is the value's share of the text line width; for example, value 30
                    ' of max 120 on a 400-pixel line gives 100 pixels and 25%.
                    Status.Statusformular.StatusBar.Width = (Status.StatusValue * Status.Statusformular.StatusText.Width / Status.StatusValueMax)
                    If ((Status.StatusValue * 100) / Status.StatusValueMax) < 100 Then
                        StatusProzent = ((Status.StatusValue * 100) / Status.StatusValueMax)
                        ' Replacing ',' with '.' gives the same separator under every culture
                        ' before the text is cut at '.' and '%' is appended.
                        StatusProzent = Replace(StatusProzent, ",", ".")
                        StatusProzent = MyStrings.TextAbschneiden(StatusProzent, ".", MyStrings.Textbeibehalten.BisZurFundstelle) & "%"
                    Else
                        StatusProzent = "100%"
                    End If


                    If Status.Statusformular.StatusBar.Width >= Status.Statusformular.StatusText.Width Then
                        Status.Statusformular.StatusBar.Width = Status.Statusformular.StatusText.Width
                    Else
                        ' The percentage text stays empty while the bar is less than 25 pixels
                        ' wide.
                        If Status.Statusformular.StatusBar.Width < 25 Then StatusProzent = ""
                    End If
                    Status.Statusformular.StatusBar.Text = StatusProzent
                    ' A StatusText passed to a step replaces the stored text for this step and
                    ' later ones.
                    If StatusText <> "" Then Status.MeinStatusText = StatusText
                    If Status.MeinZeigeVonBis Then
                        Status.Statusformular.StatusText.Text = Trim(Status.MeinStatusText & " " & Status.MeinVonBisPräfix & " " & Format(Status.StatusValue, "#,##0") & " von " & Format(Status.StatusValueMax - Status.Differenz, "#,##0") & " " & Status.MeinVonBisSuffix)
                    Else
                        Status.Statusformular.StatusText.Text = Status.MeinStatusText
                    End If
                    Status.Statusformular.Zeit.Text = Zeitmessung()
                    ' A pending delay ends when the estimate Dauer reaches Verzögerung; without a
                    ' pending delay, any step shows the window if it is hidden.
                    If Status.Dauer >= Status.Verzögerung And Status.VerzögerungStart Then
                        Status.VerzögerungStart = False

                        Status.Statusformular.Show()
                    Else
                        If Not Status.VerzögerungStart And Not Status.Statusformular.Visible Then Status.Statusformular.Show()
                    End If
                Catch ex As Exception
                    'nothing to do here
                End Try
                Application.DoEvents()
                Return Status.StatusAbbruch
            Case StatusAktion.Ende
                Try
                    ' Ending stops the clock, hides the window for reuse and clears the cancel
                    ' flag. Exceptions, such as ending before any Start, are caught and ignored.
                    Status.StatusIstAktiv = False
                    Status.Startzeit.Reset()
                    Status.Statusformular.Hide()
                    Status.StatusAbbruch = False
                Catch ex As Exception
                    'nothing to do here
                End Try
        End Select
    End Function

    Public Shared Sub Close()
        Call Status.Show(StatusAktion.Ende)
    End Sub


    ''' <summary>
    ''' Estimates the remaining seconds by linear extrapolation: elapsed seconds times the remaining
    ''' count, divided by the current value. Example: 20 s elapsed at value 40 of 100 gives 60 × 20
    ''' / 40 = 30 s.
    ''' </summary>
    Private Shared Function Zeitmessung() As String
        Dim RestSekunde As Long
        Dim Zeit As String = ""
        RestSekunde = Status.Startzeit.ElapsedMilliseconds / 1000
        Try
            ' With value 0, the division yields Infinity or NaN, and converting that to Long
            ' throws; the catch then leaves RestSekunde at the elapsed seconds.
            RestSekunde = ((Status.StatusValueMax - Status.StatusValue) * RestSekunde) / Status.StatusValue
        Catch ex As Exception
            'nur der Schutz vor Division durch Null
        End Try

        If Status.StatusValueMax < 10 Then Status.ZeitGemessen = False
        Status.Dauer = RestSekunde
        ' The text is rebuilt only when the new estimate differs from the last formatted one by
        ' more than 10 percent; smaller changes keep ZeitAlt. Example: old 30 and new 25 give
        ' Int(120), a difference of 20, so the text is rebuilt; old 30 and new 29 give 103, a
        ' difference of 3, so it is kept. After Start, SekundenAlt is 0, which gives a difference
        ' of 100, so the first estimate is always formatted.
        If Math.Abs(100 - Int((Status.SekundenAlt * 100) / RestSekunde)) > 10 Then
            Zeit = "geschätzte Dauer: "
            ' Cases are tested from top to bottom, so each range ends where the previous one
            ' begins. For example, 7300 s gives "mehr als 2 Stunden", 600 s gives "noch etwa 11
            ' Minuten" (600/60 + 1), and under 3 s the text is empty.
            Select Case RestSekunde
                Case Is >= 31536000
                    Zeit &= "mehr als ein Jahr"
                Case Is >= 5184000
                    Zeit &= "mehr als " & Math.Floor(RestSekunde / (2592000)) & " Monate"
                Case Is >= 2592000
                    Zeit &= "mehr als ein Monat"
                Case Is >= 1209600
                    Zeit &= "mehr als " & Math.Floor(RestSekunde / (604800)) & " Wochen"
                Case Is >= 604800
                    Zeit &= "mehr als eine Woche"
                Case Is >= 172800
                    Zeit &= "mehr als " & Math.Floor(RestSekunde / (86400)) & " Tage"
                Case Is >= 86400
                    Zeit &= "mehr als ein Tag"
                Case Is >= 7200
                    Zeit &= "mehr als " & Math.Floor(RestSekunde / (3600)) & " Stunden"
                Case Is >= 3600
                    Zeit &= "mehr als eine Stunde"
                Case Is >= 90 And RestSekunde < 3600
                    Zeit &= "noch etwa " & Math.Round(RestSekunde / 60 + 1, 0) & " Minuten"
                Case Is >= 60
                    Zeit &= "etwas mehr als eine Minute"
                Case Is >= 30
                    Zeit &= "noch etwa " & RestSekunde & " Sekunden"
                Case Is >= 10
                    Zeit &= "noch etwa " & RestSekunde & " Sekunden"
                Case Is < 3
                    Zeit = ""
                Case Is < 10
                    Zeit &= "gleich fertig"
            End Select
            Status.SekundenAlt = RestSekunde
            Status.ZeitAlt = Zeit
        Else
            Zeit = Status.ZeitAlt
        End If

        If Status.SekundenAlt = 0 Then Status.SekundenAlt = RestSekunde
        ' ZeitGemessen turns on once an estimate exceeds 30 s and is cleared only when the maximum
        ' is below 10, so it persists across runs. While it is off the text is empty; while it is
        ' on, the label's visibility follows ZeigeZeitSchätzung.
        If Status.ZeitGemessen = False And RestSekunde > 30 Then
            Status.ZeitGemessen = True
        End If
        If Status.ZeitGemessen = False Then
            Zeit = ""
        Else
            Status.Statusformular.Zeit.Visible = Status.SchätzungZeigen
        End If
        Return (Zeit)
    End Function
End Class
