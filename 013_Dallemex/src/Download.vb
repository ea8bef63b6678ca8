''' <summary>
''' Downloads one HTTP resource to a local file in a modal progress window and reports success
''' through DialogResult. On first activation the form runs StarteDownload on the UI thread with the
''' source and target held by Online.HttpDownload, then closes itself. StarteDownload copies the
''' response stream in chunks and updates the size, rate and remaining-time labels. After each chunk
''' it pumps messages with Application.DoEvents. The cancel button, closing the form and any
''' exception all set the shared myAbbruch flag, which stops the loop and makes the function delete
''' the target and return False.
''' </summary>
Public Class Download

    ''' <summary>
    ''' Guards the Activated handler so the download starts only on the first activation, not each
    ''' time the window regains focus.
    ''' </summary>
    Dim Formstart As Boolean
    ''' <summary>
    ''' Cancel flag shared by the copy loop, the cancel button, FormClosing and the error handler;
    ''' once True, StarteDownload deletes the target and returns False.
    ''' </summary>
    Dim myAbbruch As Boolean

    Private Sub Download_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Formstart = False Then
            Formstart = True
            myAbbruch = False

            ' Shows the form and processes pending messages so it is painted before the download
            ' blocks the UI thread.
            Me.Show()
            Application.DoEvents()

            ' StarteDownload has no declared return type, so its Boolean comes back as Object and
            ' is converted with CBool; on False, DialogResult is left unset.
            If CBool(StarteDownload(Online.HttpDownload.DownloadQuelle, Online.HttpDownload.DownloadZiel, True)) Then Me.DialogResult = Windows.Forms.DialogResult.OK

            ' Closing raises FormClosing, which sets myAbbruch, but the result has already been
            ' taken by then.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Closing the window mid-download counts as cancelling; the loop sees the flag after its next
    ''' DoEvents.
    ''' </summary>
    Private Sub Download_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        myAbbruch = True
    End Sub

    ''' <summary>
    ''' Returns True only when the loop reached the end of the stream without a cancel or exception;
    ''' otherwise the target file is removed.
    ''' </summary>
    Public Function StarteDownload(ByVal myQuelle As String, ByVal myZiel As String, Optional ByVal ZeigeFehlermeldung As Boolean = True)

        '   Quelle    : http://
        '   Ziel      : c:\...

        Dim bufferLaenge As Integer = 10241
        ' The buffer has bufferLaenge elements, but each Read asks for at most bufferLaenge - 1 =
        ' 10240 bytes.
        Dim Buffer(bufferLaenge - 1) As Byte

        Dim Gelesen As Integer

        Dim wFileStream As System.IO.FileStream
        Dim wBinaryReader As System.IO.BinaryReader
        Dim wBinaryWriter As System.IO.BinaryWriter

        Dim dateiGroesseGeneriert, dateiGroesse As String
        Dim dateiGroesseGelesen As String
        Dim Geschwindigkeit As String

        Dim Sekunden As Long
        Dim Start As Date = Now
        Dim MeldungText As String = ""

        Dim Dauer As String = ""
        ' Fixed midnight reference. Adding the remaining seconds and formatting "ss"
        ' yields the seconds part, e.g. 45 s gives 00:00:45, shown as "noch etwa 45 Sek.".
        Dim Datum As Date = "1.1.2007 00:00:00"

        Sekunden = 0
        dateiGroesseGeneriert = ""
        dateiGroesseGelesen = ""
        Geschwindigkeit = ""

        '--- Servernamen ermitteln
        MeldungText = ""
        If InStr(myQuelle, "//") <> 0 Then
            MeldungText = myQuelle.Substring(InStr(myQuelle, "//") + 1)
        End If

        If InStr(myQuelle, "/") <> 0 Then
            MeldungText = MeldungText.Substring(0, InStr(MeldungText, "/") - 1)
        End If

        '--- Datum nullen
        Zeit.Text = ""
        Rate.Text = "ServerRequest"
        Ziel.Text = myZiel
        Quelle.Text = System.IO.Path.GetFileName(myQuelle) & " von " & MeldungText

        Application.DoEvents()

        Try

            '--- Datei abholen
            Dim request As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create(myQuelle), System.Net.HttpWebRequest)
            ' The timeout is in milliseconds and applies to GetResponse.
            request.Timeout = CInt(Online.HttpDownload.DownloadTimeout)

            Dim response As System.Net.HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
            Application.DoEvents()

            '--- Prüfen, ob Datei vorhanden
            If LCase(response.ResponseUri.ToString) <> LCase(myQuelle) Then

                '--- Datei konnte nicht gefunden werden.
                Meldung.Msg(Chr(34) & myQuelle & Chr(34) & " konnte nicht gefunden werden.", Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)

                ' A differing ResponseUri, compared case-insensitively, means the server
                ' redirected; this is reported as not found and returns False before any file is
                ' created.
                response.Close()
                Return False
            End If

            '--- Größe ermitteln
            Try
                ' ContentLength is -1 when the server sends no length, and a negative or
                ' over-Integer value makes this assignment throw; the empty Catch then leaves the
                ' bar hidden while the copy still runs.
                ProgressBar1.Maximum = response.ContentLength
                ProgressBar1.Visible = True

            Catch ex As Exception

            End Try

            '--- Ziel
            wFileStream = New System.IO.FileStream(myZiel, System.IO.FileMode.Create)

            wBinaryReader = New System.IO.BinaryReader(response.GetResponseStream)
            wBinaryWriter = New System.IO.BinaryWriter(wFileStream)

            '--- Kopieren
            Do
                '--- Header und Tail in Buffer
                Gelesen = wBinaryReader.Read(Buffer, 0, bufferLaenge - 1)
                ' Read returns 0 only at end of stream, which ends the loop; the final zero-length
                ' write adds nothing.
                wBinaryWriter.Write(Buffer, 0, Gelesen)

                ' Any display error, such as Value passing Maximum, is swallowed so it never stops
                ' the copy.
                Try
                    With ProgressBar1

                        .Value = .Value + Gelesen

                        '--- Größe wandeln
                        dateiGroesseGeneriert = ProgressBar1.Maximum

                        '--- Übertragen
                        Select Case .Value
                            ' Units switch at 1 MiB and 1 GiB: 524288 bytes shows as 512.0 KB and
                            ' 5242880 as 5.0 MB; the total below is shown without a decimal.
                            Case Is <= 1048576
                                dateiGroesseGelesen = Format(.Value / 1024, "#,##0.0") & " KB"

                            Case Is <= 1073741824
                                dateiGroesseGelesen = Format(.Value / 1024 / 1024, "#,##0.0") & " MB"

                            Case Is > 1073741824
                                dateiGroesseGelesen = Format(.Value / 1024 / 1024 / 1024, "#,##0.0") & " GB"

                        End Select

                        '--- Dateigröße
                        Select Case .Maximum
                            Case Is <= 1048576
                                dateiGroesseGeneriert = Format(.Maximum / 1024, "#,##0") & " KB"

                            Case Is <= 1073741824
                                dateiGroesseGeneriert = Format(.Maximum / 1024 / 1024, "#,##0") & " MB"

                            Case Is > 1073741824
                                dateiGroesseGeneriert = Format(.Maximum / 1024 / 1024 / 1024, "#,##0") & " GB"

                        End Select

                        '--- Vergangene Zeit
                        Sekunden = DateDiff(DateInterval.Second, Start, Now)

                        Rate.Text = dateiGroesseGelesen & " von " & dateiGroesseGeneriert

                        ' DateDiff counts whole seconds, so the rate and time left appear only
                        ' after the first full second.
                        If Sekunden > 0 Then
                            Geschwindigkeit = Format(.Value / 1024 / 1024 / Sekunden, "#,##0.0") & " MB/s"
                            ' Time left is remaining bytes times elapsed seconds over bytes done:
                            ' 10 MB total with 2 MB read in 4 s gives 8*4/2 = 16 s, shown as noch
                            ' etwa 16 Sek.; 200 s gives 1 + Fix(200/60) = 4, shown as weniger als
                            ' 4 Min.
                            Rate.Text &= " (" & Geschwindigkeit & ")"

                            '--- Verbleibende Sekunden ermitteln
                            If (.Maximum - .Value) * Sekunden / .Value >= 60 Then
                                '--- Mehr als eine Minute verbleibend
                                Dauer = "weniger als " & 1 + CLng(Fix((.Maximum - .Value) * Sekunden / .Value / 60)) & " Min."

                            ElseIf (.Maximum - .Value) * Sekunden / .Value >= 3 Then
                                '--- Mehr als drei Sekunden verbleibend
                                Dauer = "noch etwa " & Format(DateAdd(DateInterval.Second, ((.Maximum - .Value) * Sekunden / .Value), Datum), "ss") & " Sek."

                            Else
                                '--- Gleich fertig
                                Dauer = "gleich fertig"

                            End If

                            '--- Übertragen
                            Zeit.Text = Dauer

                        End If
                        ' Forces the bar to repaint now rather than waiting for the message loop.
                        .Update()

                    End With

                Catch ex As Exception

                End Try

                '--- Abbruch
                Application.DoEvents()

                '--- Abbruch durch Benutzer
                If myAbbruch = True Then Exit Do

            Loop While Gelesen <> 0

            ' Closing the writer flushes its buffered bytes into the file stream.
            wBinaryWriter.Close()
            wBinaryReader.Close()
            wFileStream.Close()

        Catch ex As Exception

            ' Turns the exception text into a friendlier message: URI becomes URL, the
            ' unresolved-host text is replaced, and "(404) " becomes blank lines around the file
            ' name.
            MeldungText = ex.Message

            '--- Meldung übersetzen
            MeldungText = Replace(MeldungText, "URI", "URL")
            MeldungText = Replace(MeldungText, "Remotename konnte nicht aufgelöst werden", "Server wurde nicht gefunden")
            MeldungText = Replace(MeldungText, "(404) ", vbCrLf & vbCrLf & System.IO.Path.GetFileName(myQuelle) & vbCrLf & vbCrLf)

            '--- Fehlermeldung aktiviert?
            If Fehlermeldungen.Checked = False Then ZeigeFehlermeldung = False

            ' The Fehlermeldungen checkbox overrides the caller: when it is unchecked, no message
            ' is shown even if ZeigeFehlermeldung was True.
            If ZeigeFehlermeldung = True Then
                '---  
                ' 
                ' (404) Datei nicht gefunden:
                '
                ' überprüfen sie den richtigen Namen jede Datei.
                '
                ' Klein oder Großbuchstaben beachten.
                '
                Meldung.Msg(MeldungText, Meldung.Stil.Fehler, Meldung.Buttons.Standard, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            End If

            '--- Abbruch 
            myAbbruch = True

        Finally
            ' Runs on every path, including the early redirect return, where both are still
            ' Nothing.
            If wFileStream IsNot Nothing Then wFileStream.Close()
            If wBinaryReader IsNot Nothing Then wBinaryReader.Close()
        End Try

        ' Reset so the bar starts empty and hidden on the next call.
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

        If myAbbruch = False Then
            Return True
        Else
            Try
                ' Removes the partial or empty target; a failure, for example when the file was
                ' never created, is ignored.
                Kill(myZiel)
            Catch ex As Exception

            End Try
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only sets the flag; the loop notices it after the DoEvents that follows the current chunk.
    ''' </summary>
    Private Sub ButtonAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        myAbbruch = True
    End Sub

    Private Sub Download_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
End Class
