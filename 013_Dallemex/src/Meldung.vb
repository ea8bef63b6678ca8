''' <summary>
''' Shows modal message and input dialogs built on MeldungForm and FormInputBox, sized to fit their
''' content. Msg wraps the text with LängeMeldungstext. It then picks the icon, caption, Hinweis
''' colour, button panels and the Enter/Escape buttons from the Stil, Buttons and ButtonDefault
''' values. Finally it sizes the form to the larger of the content size and the button row and
''' returns the dialog result as Ergebnis. Values that the return value cannot carry are left in
''' shared fields: ReturnZusatzoption after Msg, and InputBoxReturn and InputBoxDialogResult after
''' MyInputBox. A caller must read them before the next call overwrites them. Fehlermeldung is a
''' one-line error preset of Msg.
''' </summary>
Public Class Meldung
    ''' <summary>
    ''' First turns every "##" into a line break. Then it wraps each line that is longer than a
    ''' limit chosen from the primary screen's pixel area: 60 characters up to 480000 pixels, 80 up
    ''' to 786432, and 100 above that. A long line is cut at the limit, then extended up to the next
    ''' space, and the rest goes onto a new line. Because that rest may still be too long, the whole
    ''' pass repeats until a pass makes no break. Example with limit 60: a 75-character line whose
    ''' first space after the cut is at index 63 becomes 63 characters plus an 11-character line,
    ''' with the space dropped.
    ''' </summary>
    Private Shared Function LängeMeldungstext(ByVal Meldungstext As String)
        Dim Zeile() As String
        Dim SplitString As Integer
        Dim EinzelWort As String = ""
        Dim Erg, g As Size
        Dim BildschirmHöhe As Integer
        Dim BildschirmBreite As Long
        Dim MarkierungStatus As Boolean

        g = SystemInformation.PrimaryMonitorSize
        Erg = g
        BildschirmHöhe = Erg.Height
        BildschirmBreite = Erg.Width

        Meldungstext = MyStrings.ReplaceAll(Meldungstext, "##", vbNewLine, False)
        Do
            Dim Z As Integer = 0
            MarkierungStatus = False
            Zeile = Split(Meldungstext, vbNewLine)
            ' Example: a 1920 x 1080 screen has 2073600 pixels, which is above 786432, so lines
            ' are wrapped at 100 characters.
            Select Case (BildschirmBreite * BildschirmHöhe)
                Case Is <= 480000
                    SplitString = 60
                Case Is <= 786432
                    SplitString = 80
                Case Is > 786432
                    SplitString = 100
            End Select
            For Each EinzelZeile In Zeile
                If EinzelZeile.Length > SplitString Then
                    EinzelWort = EinzelZeile.Substring(0, SplitString)
                    EinzelZeile = EinzelZeile.Substring(SplitString)
                    ' If the remainder holds no space, it is glued back unwrapped, so a single
                    ' word longer than the limit stays on one line and does not force another
                    ' pass.
                    If InStr(EinzelZeile, " ") = 0 Then
                        EinzelWort += Trim(EinzelZeile)
                        EinzelZeile = ""
                    Else
                        Do Until EinzelZeile.StartsWith(" ")
                            EinzelWort += EinzelZeile.Substring(0, 1)
                            EinzelZeile = EinzelZeile.Substring(1)
                        Loop
                        EinzelWort += vbNewLine & Trim(EinzelZeile)
                        ' Setting the flag forces another pass, because the moved remainder is now
                        ' a line of its own and may itself exceed the limit.
                        MarkierungStatus = True
                    End If
                    ' Z counts every line, wrapped or not, so the wrapped text replaces the entry
                    ' at the same index in the array being iterated.
                    Zeile(Z) = EinzelWort
                End If
                Z += 1
            Next
            Meldungstext = ""
            For Each EinzelZeile In Zeile
                Meldungstext += EinzelZeile & vbNewLine
            Next
            ' Collapses runs of three or more line breaks to two, so at most one blank line
            ' remains between paragraphs after the lines are rejoined.
            Do While InStr(Meldungstext, vbNewLine & vbNewLine & vbNewLine) <> 0
                Meldungstext = Replace(Meldungstext, vbNewLine & vbNewLine & vbNewLine, vbNewLine & vbNewLine)
            Loop
            If MarkierungStatus = False Then Exit Do
        Loop
        ' Rejoining appends vbNewLine after every line; this strips those breaks two characters
        ' (CR and LF) at a time until the text ends on visible content.
        Do While Meldungstext.EndsWith(vbNewLine)
            Meldungstext = Meldungstext.Substring(0, Meldungstext.Length - 2)
        Loop
        Return Meldungstext
    End Function

    ''' <summary>
    ''' Standard and Ok share the value 0, so Msg's Select Case on Standard also covers Ok and OK_.
    ''' Zurück_Abbrechen has the same value as OkAbbruch and shows the same panels.
    ''' </summary>
    Public Enum Buttons
        'Buttons
        Standard = &H0      '= Ok
        JaNein = &H4
        JaNeinAbbruch = &H3
        Ok = &H0
        OkAbbruch = &H1
        WiederholenAbbruch = &H5
        WiederholenIgnorierenAbbruch = &H2
        OK_ = Ok
        YesNo = JaNein
        JaNeinAbbrechen = JaNeinAbbruch
        OkAbbrechen = OkAbbruch
        AbortRetryIgnore = WiederholenIgnorierenAbbruch
        Zurück_Abbrechen = OkAbbruch
    End Enum

    ''' <summary>
    ''' Msg only tells Button1, Button2 and everything else apart. Ja equals Button1 and Nein equals
    ''' Button2, and in two-button sets any value other than Button1 selects the second button.
    ''' </summary>
    Public Enum ButtonDefault
        Button1 = &H0
        Button2 = &H100
        Button3 = &H200
        Btn1 = Button1
        Ja = Button1
        Nein = Button2
    End Enum

    ''' <summary>
    ''' Each numeric value from 0 to 6 is used directly as the ImageList index for the icon, so the
    ''' images must be stored in this order. Every alias carries its base value and therefore shows
    ''' the same icon and caption suffix.
    ''' </summary>
    Public Enum Stil
        Info = &H0
        Frage = &H1
        Warnung = &H2
        Fehler = &H3
        Stopschild = &H4
        Achtung = &H5
        OK = &H6
        Information = Info
        Hinweis = Info
        Keine = Info
        Standard = Info
        Kritisch = Fehler
        Vollkreuz = Fehler
        Forbidden = Stopschild
        Ähnlich_Achtung = Achtung
        Ausrufezeichen = Achtung
        Exklamation = Achtung
        Stoplicht = Stopschild
        Stopp = Stopschild
        Fragen = Frage
        JaNein = Frage
        Ja_Nein = Frage
    End Enum

    ''' <summary>
    ''' The values equal the numeric Windows Forms DialogResult members (OK 1, Cancel 2, Retry 4,
    ''' Ignore 5, Yes 6, No 7), which lets Msg turn the ShowDialog result straight into this type.
    ''' Abbruch therefore corresponds to Cancel.
    ''' </summary>
    Public Enum Ergebnis
        'Returnwerte
        OK = &H1
        Ja = &H6
        Nein = &H7
        Abbruch = &H2
        Wiederholen = &H4
        Ignorieren = &H5
        Abbrechen = Abbruch
        Retry = Wiederholen
        Yes = Ja
    End Enum

'==================================================================================
'--| Function Msg |--
'--| Description: Nice message dialogs
'--| Syntax: Msg("Meldungstext", [Stil], [Button], [ButtonDefault], [Hinweis], [Titel], [Zusatzoption], [ZusatzoptionText], [ZusatzoptionAusgewählt])
'--| Returns: Benutzerinput (Ergebnis)
'--| Parameters:
'--|     Meldungstext: Rein informative Meldung
'--|             Fehlermeldungen möglich (try.. catch), je nach Größe des Textes werden
'--|             die Zeilen an der nächsten spalte umgebrochen. möglich ist dies mit ' ' (Leerzeichen) oder ## (doppeltes Raute in Folge ohne Leerzeichen)
'--|     Stil               : Informative Icons (s.a. Stil -> Info, Frage, ...)
'--|     Button             : Lassen verschiedene Buttonauswahlen zu (s.a. Buttons -> JaNein, OkAbbruch, ...)
'--|     ButtonDefault      : Standardausgewählter Button
'--|     Hinweis            : kurzer Hinweis, erscheint etwas Größer oben links (Optional)
'--|     Zusatzoption       : Ein Optionsfeld zum Markieren (Optional)
'--|     ZusatzoptionText   : Beschriftung der Zusatzoption (Optional)
'==================================================================================
    Public Shared ReturnZusatzoption As Boolean

    ''' <summary>
    ''' Width starts from the left panel plus 15 and grows by the wider of the message and the
    ''' Hinweis. A separate minimum width sums the visible button panels and the check box. The form
    ''' takes whichever of the two is larger.
    ''' </summary>
    Public Shared Function Msg(ByVal Meldungstext As String, Optional ByVal Stil As Stil = Meldung.Stil.Info, Optional ByVal Button As Buttons = Meldung.Buttons.Standard, Optional ByVal ButtonDefault As ButtonDefault = Meldung.ButtonDefault.Button1, Optional ByVal Hinweis As String = "", Optional ByVal Titel As String = "", Optional ByVal Zusatzoption As Boolean = False, Optional ByVal ZusatzoptionText As String = "", Optional ByVal ZusatzoptionAusgewählt As Boolean = False) As Ergebnis
        Dim Formular As New MeldungForm
        With Formular
            Dim FormBreite As Integer = .PanelLinks.Width + 15
            Dim FormBreiteMinimal As Integer = 15
            ' The baseline height fits the icon plus the bottom button strip; the text-driven
            ' height computed later replaces it only when that is larger.
            Dim FormHöhe As Integer = .PictureBox.Top + .PictureBox.Height + .PanelUnten.Height + 35
            Dim FormHöheMinimal As Integer = 0
            Dim RückgabeDialogResult As Ergebnis
            ' With the default button set, a Frage style becomes a Ja/Nein dialog; every other
            ' style keeps the single OK button.
            If Button = Buttons.Standard Then
                Select Case Stil
                    Case Meldung.Stil.Frage : Button = Buttons.JaNein
                    Case Else : Button = Meldung.Buttons.Standard
                End Select
            End If
            .Message.Text = LängeMeldungstext(Meldungstext)
            If Hinweis.Length > 0 Then
                .Hinweis.Visible = True
                .Hinweis.Text = Hinweis
                ' A visible Hinweis pushes the message 10 pixels below it; without one, the
                ' message moves up to the Hinweis position.
                .Message.Top = .Hinweis.Top + .Hinweis.Height + 10
            Else
                .Hinweis.Visible = False
                .Message.Top = .Hinweis.Top
            End If
            If .Message.Width > .Hinweis.Width Then
                FormBreite += .Message.Width
            Else
                FormBreite += .Hinweis.Width
            End If
            .Zusatzoption.Visible = Zusatzoption
            .Zusatzoption.Text = ZusatzoptionText
            .Zusatzoption.Checked = ZusatzoptionAusgewählt
            ' The check box adds its right edge (Left + Width) to the minimum width only when it
            ' is shown.
            If Zusatzoption = True Then
                FormBreiteMinimal += (.Zusatzoption.Width + .Zusatzoption.Left)
            End If
            ' Stil doubles as the image index; for example, Warnung (2) shows the third image in
            ' the list.
            .PictureBox.Image = .ImageList.Images(Stil)
            Select Case Stil
                Case Meldung.Stil.Info
                    .Text = "  Info"
                    .Hinweis.ForeColor = Drawing.Color.Black
                Case Meldung.Stil.Frage
                    .Text = "  Frage"
                    .Hinweis.ForeColor = Drawing.Color.Blue
                Case Meldung.Stil.Warnung
                    .Text = "  Warnung"
                    .Hinweis.ForeColor = Drawing.Color.DarkRed
                Case Meldung.Stil.Fehler
                    .Text = "  Fehler"
                    .Hinweis.ForeColor = Drawing.Color.Red
                Case Meldung.Stil.Stopschild
                    .Text = "  Stop"
                    .Hinweis.ForeColor = Drawing.Color.Red
                Case Meldung.Stil.Achtung
                    .Text = "  Achtung"
                    .Hinweis.ForeColor = Drawing.Color.DarkRed
                Case Meldung.Stil.OK
                    .Text = ""
                    .Hinweis.ForeColor = Drawing.Color.DarkBlue
            End Select
            ' With no Titel, the executable's file name without extension is used. The style
            ' suffix chosen above is appended, giving for example "Tool  Warnung", while Stil.OK
            ' adds nothing.
            If Titel = "" Then Titel = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            .Text = Titel & .Text
            Select Case Button
                Case Meldung.Buttons.JaNein
                    .PanelJa.Visible = True
                    .PanelNein.Visible = True
                    Select Case ButtonDefault
                        Case Meldung.ButtonDefault.Button1 : .AcceptButton = .ButtonJa
                        Case Else : .AcceptButton = .ButtonNein
                    End Select
                Case Meldung.Buttons.JaNeinAbbruch
                    .PanelJa.Visible = True
                    .PanelNein.Visible = True
                    .PanelAbbrechen.Visible = True
                Case Meldung.Buttons.Standard
                    .PanelOK.Visible = True
                Case Meldung.Buttons.OkAbbruch
                    .PanelOK.Visible = True
                    .PanelAbbrechen.Visible = True
                Case Meldung.Buttons.WiederholenAbbruch
                    .PanelWiederholen.Visible = True
                    .PanelAbbrechen.Visible = True
                Case Meldung.Buttons.WiederholenIgnorierenAbbruch
                    .PanelWiederholen.Visible = True
                    .PanelIgnorieren.Visible = True
                    .PanelAbbrechen.Visible = True
            End Select
            ' Enter clicks the AcceptButton and Escape clicks the CancelButton. Only Button1 and
            ' Button2 are tested, so Button3 falls to the last button. The single-OK set maps both
            ' keys to OK.
            Select Case Button
                Case Meldung.Buttons.JaNein
                    Select Case ButtonDefault
                        Case Meldung.ButtonDefault.Button1 : .AcceptButton = .ButtonJa
                        Case Else : .AcceptButton = .ButtonNein
                    End Select
                    .CancelButton = .ButtonNein
                Case Meldung.Buttons.JaNeinAbbruch
                    Select Case ButtonDefault
                        Case Meldung.ButtonDefault.Button1 : .AcceptButton = .ButtonJa
                        Case Meldung.ButtonDefault.Button2 : .AcceptButton = .ButtonNein
                        Case Else : .AcceptButton = .ButtonAbbrechen
                    End Select
                    .CancelButton = .ButtonAbbrechen
                Case Meldung.Buttons.Standard
                    .AcceptButton = .ButtonOK
                    .CancelButton = .ButtonOK
                Case Meldung.Buttons.OkAbbruch
                    Select Case ButtonDefault
                        Case Meldung.ButtonDefault.Button1 : .AcceptButton = .ButtonOK
                        Case Else : .AcceptButton = .ButtonAbbrechen
                    End Select
                    .CancelButton = .ButtonAbbrechen
                Case Meldung.Buttons.WiederholenAbbruch
                    Select Case ButtonDefault
                        Case Meldung.ButtonDefault.Button1 : .AcceptButton = .ButtonWiederholen
                        Case Else : .AcceptButton = .ButtonAbbrechen
                    End Select
                    .CancelButton = .ButtonAbbrechen
                Case Meldung.Buttons.WiederholenIgnorierenAbbruch
                    Select Case ButtonDefault
                        Case Meldung.ButtonDefault.Button1 : .AcceptButton = .ButtonWiederholen
                        Case Meldung.ButtonDefault.Button2 : .AcceptButton = .ButtonIgnorieren
                        Case Else : .AcceptButton = .ButtonAbbrechen
                    End Select
                    .CancelButton = .ButtonAbbrechen
            End Select
            ' Example: JaNeinAbbruch with three 80-pixel panels and no check box gives a minimum
            ' of 15 + 240 = 255 pixels.
            Select Case Button
                Case Meldung.Buttons.JaNein
                    FormBreiteMinimal += (.PanelJa.Width + .PanelNein.Width)
                Case Meldung.Buttons.JaNeinAbbruch
                    FormBreiteMinimal += (.PanelJa.Width + .PanelNein.Width + .PanelAbbrechen.Width)
                Case Meldung.Buttons.Standard
                    FormBreiteMinimal += (.PanelOK.Width)
                Case Meldung.Buttons.OkAbbruch
                    FormBreiteMinimal += (.PanelOK.Width + .PanelAbbrechen.Width)
                Case Meldung.Buttons.WiederholenAbbruch
                    FormBreiteMinimal += (.PanelWiederholen.Width + .PanelAbbrechen.Width)
                Case Meldung.Buttons.WiederholenIgnorierenAbbruch
                    FormBreiteMinimal += (.PanelWiederholen.Width + .PanelIgnorieren.Width + .PanelAbbrechen.Width)
            End Select
            If FormBreite < FormBreiteMinimal Then .Width = FormBreiteMinimal Else .Width = FormBreite
            ' MeldungsText takes over the label's position, width and wrapped text with no border,
            ' and 5 pixels of extra height, so the message appears in that control at the label's
            ' place.
            .MeldungsText.Top = .Message.Top
            .MeldungsText.Left = .Message.Left
            .MeldungsText.Width = .Message.Width
            .MeldungsText.Height = .Message.Height + 5
            .MeldungsText.Text = .Message.Text
            .MeldungsText.BorderStyle = BorderStyle.None

            ' The height needed by the text is its bottom edge plus the button strip plus 25. The
            ' form uses the larger of this and the icon-based height, plus 10.
            FormHöheMinimal += (.MeldungsText.Top + .MeldungsText.Height + .PanelUnten.Height + 25)
            If FormHöheMinimal < FormHöhe Then
                .Height = FormHöhe + 10
            Else
                .Height = FormHöheMinimal + 10
            End If

            ' Short text without a Hinweis is centred on the icon. Example: icon top 20 and height
            ' 48 with text height 18 gives a top of 20 + 15 = 35.
            If .MeldungsText.Height < .PictureBox.Height And Hinweis.Length = 0 Then .MeldungsText.Top = .PictureBox.Top + (.PictureBox.Height - .MeldungsText.Height) / 2

            ' ShowDialog blocks until the form closes. The check box state is copied to the shared
            ' field before Dispose, because the control is gone afterwards.
            RückgabeDialogResult = .ShowDialog()
            ReturnZusatzoption = .Zusatzoption.Checked
            .Dispose()
            Application.DoEvents()
            Formular = Nothing
            Return (RückgabeDialogResult)
        End With
    End Function
    ''' <summary>
    ''' Shows the text with the Fehler icon, a single OK button and "Fehler" as the Hinweis, under
    ''' the executable-name title; the result is discarded.
    ''' </summary>
    Public Shared Sub Fehlermeldung(ByVal FehlerMeldung As String)
        Call Msg(FehlerMeldung, Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "Fehler", "", False)
    End Sub
    Public Shared InputBoxReturn As String
    Public Shared InputBoxDialogResult As DialogResult
    ''' <summary>
    ''' Returns the shared InputBoxReturn, not the TextBox content. The dialog result is kept in the
    ''' shared InputBoxDialogResult.
    ''' </summary>
    Public Shared Function MyInputBox(ByVal Prompt As String, Optional ByVal Titel As String = "", Optional ByVal StandardRückgabe As String = "", Optional ByVal IstPasswort As Boolean = False) As String
        Dim FI As New FormInputBox
        With FI
            ' For password entry, each typed character is masked with '*'.
            If IstPasswort Then .TextBox.PasswordChar = "*"
            .Prompt.Text = Prompt
            .Text = IIf(Titel <> "", Titel, IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath))
            .TextBox.Text = StandardRückgabe
            ' The dialog result is stored in the shared field before the form is disposed, so
            ' callers can still tell OK from cancel after the call.
            InputBoxDialogResult = .ShowDialog
            .Dispose()
            Return InputBoxReturn
        End With
    End Function
End Class
