Imports System.IO
Imports System.Net
Imports Dallemex
Imports LiveUpdateRuntime

''' <summary>
''' Drives an update dialog from start to finish. The command line names a project, a program and
''' the URL of a control list. The list is loaded through the WebBrowser control, parsed into the
''' Komponente table and shown as checkable entries in Dateiliste. The OK button then either
''' downloads the checked components or downloads and launches a single setup package. Shown runs
''' HoleKommandozeilenParameter before LeseUpdate, so cmdUrl and cmdKategorie are set before
''' parsing; LeseUpdate leaves Komponente, KomponenteAnzahl, DateiIndex and NeuesSetup for
''' LadeUpdates, LadeSetup and SetupAusführen. Downloads land in the Updates folder, are unzipped
''' there and copied into the working directory by VerschiebeDateien.
''' </summary>
Public Class LiveUpdate

#Region " Eigenschaften "

    ''' <summary>
    ''' Values of the /projekt, /programm, /url and /kategorie switches; the first three must be
    ''' non-empty, or HoleKommandozeilenParameter ends the process.
    ''' </summary>
    Dim cmdProjekt As String = ""
    Dim cmdProgramm As String = ""
    Dim cmdUrl As String = ""
    ''' <summary>
    ''' Lower-cased category text; a component is listed when its category is "alle" or occurs
    ''' anywhere in this string, since the test is a substring search with InStr.
    ''' </summary>
    Dim cmdKategorie As String = ""
    ''' <summary>
    ''' Pieces of one control-file line split at " /", overwritten for each line.
    ''' </summary>
    Dim KomponenteSplit() As String
    ''' <summary>
    ''' Table indexed as (field, component): the first index is a KomponenteTyp value 0 to 5 and the
    ''' second is the running number of the component line; only the second dimension grows, because
    ''' ReDim Preserve can only change the last one.
    ''' </summary>
    Dim Komponente(,) As String = New String(5, 0) {}
    ''' <summary>
    ''' Upper bound of the first dimension, matching the six KomponenteTyp members.
    ''' </summary>
    Dim KomponenteAnzahlParameter As Integer = 5
    ''' <summary>
    ''' Count of parsed component lines; the last stored column is KomponenteAnzahl - 1, which
    ''' LadeSetup and SetupAusführen treat as the setup entry.
    ''' </summary>
    Dim KomponenteAnzahl As Long

    ''' <summary>
    ''' Set when a setup component is newer than its local comparison file; it makes the OK button
    ''' take the LadeSetup path instead of LadeUpdates.
    ''' </summary>
    Dim NeuesSetup As Boolean

    ' Fehlerstatus von Download()
    Dim Fehlermeldung As String
    ''' <summary>
    ''' Cleared by DocumentCompleted; LeseUpdate loops on it until the browser has finished loading.
    ''' </summary>
    Dim DokumentLoad As Boolean = True

    ' Feldaufzählung mit den Komponenten-Typen
    Enum KomponenteTyp
        ''' <summary>
        ''' Member values serve as row indexes into Komponente, from Kategorie = 0 to Vergleich = 5.
        ''' </summary>
        Kategorie
        Version
        Name
        Url
        Ziel
        Vergleich
    End Enum

#End Region

    ''' <summary>
    ''' OK stays disabled until a list has been read; leftovers of an earlier run (Setup, Updates,
    ''' update.txt) are removed first.
    ''' </summary>
    Private Sub LiveUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Ok_Button.Enabled = False
        Call Aufräumen()
    End Sub

    ''' <summary>
    ''' Runs after the form is visible, so the status text and messages of LeseUpdate appear on
    ''' screen; if the parameters cannot be read, the program ends.
    ''' </summary>
    Private Sub LiveUpdate_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        If HoleKommandozeilenParameter() Then Call LeseUpdate() Else Call ProgrammBeenden()
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Button.Click

        ' Moving AcceptButton to Cancel means a further Enter press cannot start a second download
        ' while this one runs.
        Ok_Button.Enabled = False
        Me.AcceptButton = Cancel_Button

        ' The normal mode downloads the checked entries and ends the program on success; setup
        ' mode downloads only the setup entry and launches it.
        If NeuesSetup = False Then
            If LadeUpdates() Then
                Call ProgrammBeenden()
            Else
                Meldung.Msg("Das LiveUpdate konnte nicht ausgeführt werden.")
            End If
        Else
            If LadeSetup() Then
                Call SetupAusführen()
            Else
                Meldung.Msg("Das LiveUpdate konnte nicht ausgeführt werden.")
            End If
        End If

        ' The list is emptied after either outcome; DateiIndex keeps its items.
        Dateiliste.Items.Clear()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Call ProgrammBeenden()
    End Sub

    ''' <summary>
    ''' Swapping each typed character for Chr(0) blocks keyboard input into the frequency box.
    ''' </summary>
    Private Sub FrequenzValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FrequenzValue.KeyPress
        e.KeyChar = Chr(0)
    End Sub


    ''' <summary>
    ''' Returns True after reading the switches, checking the required ones, calling GetProcess for
    ''' the program and its .vshost name and filling the frequency box; any exception shows its
    ''' message and returns False.
    ''' </summary>
    Function HoleKommandozeilenParameter()

        Try

            ' Die Parameter cmdProjekt, cmdProgramm und cmdUrl müssen vorhanden sein, cmdKategorie legt die zu installierenden Komponenten fest  ' LiveUpate /projekt:Projektname /programm:Programmname.exe /url:Update-URL /kategorie:z.B. Hilfe
            Dim CommandLine As String = "", KommandoArray() As String

            ' Kommandozeilenparameter auch bei Start aus VStudio anwenden
            If File.Exists("LiveUpdate.vshost.exe") Then CommandLine = "/projekt:FileLogger /programm:FileLogger.exe /url:https://updates.example/updates/update.lst" Else CommandLine = MyRuntimes.HoleKommandozeile()

            ' Zeilenbeginn Kennzeichnen und Zeile Splitten
            CommandLine = " " + CommandLine
            ' The leading space lets the first switch split off like the others: " /projekt:A
            ' /url:B" gives "", "projekt:A" and "url:B". A value that contains " /" is cut at that
            ' point.
            KommandoArray = Split(CommandLine, " /")

            ' Kommandozeilenparameter auslesen und ggf. Programmbeendigung
            For Each Kommando As String In KommandoArray
                ' Prefixes match case-insensitively and the value is the rest after the colon,
                ' e.g. "projekt:A" with Substring(8) gives "A"; a repeated switch overwrites the
                ' earlier one.
                If LCase(Kommando).StartsWith("projekt:") = True Then cmdProjekt = Kommando.Substring(8)
                If LCase(Kommando).StartsWith("programm:") = True Then cmdProgramm = Kommando.Substring(9)
                If LCase(Kommando).StartsWith("url:") = True Then cmdUrl = Kommando.Substring(4)
                ' Only the category is lower-cased, to match the lower-cased categories read from
                ' the control file.
                If LCase(Kommando).StartsWith("kategorie:") = True Then cmdKategorie = LCase(Kommando.Substring(10))
            Next

            ' End terminates the process at once, so a missing switch never reaches the Catch
            ' block or the return value.
            If cmdProjekt = "" Then Meldung.Msg("Der Kommandozeilenparameter /projekt muss angegeben werden.") : End
            If cmdProgramm = "" Then Meldung.Msg("Der Kommandozeilenparameter /programm muss angegeben werden.") : End
            If cmdUrl = "" Then Meldung.Msg("Der Kommandozeilenparameter /url muss angegeben werden.") : End

            ' LiveUpdate Dialog als Neugestaltung
            Me.Text = Trim(cmdProjekt) + " - LiveUpdate"

            ' Bei laufendem Programm abbrechen
            MyRuntimes.GetProcess(Path.GetFileNameWithoutExtension(cmdProgramm), True)
            MyRuntimes.GetProcess(Path.GetFileNameWithoutExtension(cmdProjekt + ".vshost.exe"), True)

            ' Frequenz ermitteln
            FrequenzValue.Text = Frequenz(MyLiveUpdate.GetSettings(cmdProjekt, "Frequenz", 0), False)

        Catch BadException As Exception
            ' Covers failures in parsing, in GetProcess or in the frequency lookup; the Shown
            ' handler then ends the program.
            Meldung.Msg(BadException.Message)
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Fetches the control list and writes it to update.txt. Each non-comment line containing
    ''' "/komponente:" is parsed into a new Komponente column. Dateiliste (text) and DateiIndex
    ''' (column number) are filled in step. Every component line gets a column, even when its
    ''' category filters it out of the list.
    ''' </summary>
    Sub LeseUpdate()
        ' Bei Änderungen an dieser Function, auch frmLiveUpdateMin.LeseUpdate() anpassen
        Dim Zeile As String
        FileKill("update.txt", True)

        ' Warten bis Navigate ausgeführt ist, erst dann prüfen ob Dokument geladen wurden ist
        WebBrowser.Navigate(cmdUrl)
        ' Keeps the UI responsive with doevent until DocumentCompleted clears the flag.
        While (DokumentLoad = True)
            doevent()
        End While

        ' A page without any "/komponente:" marker counts as no connection or a server failure,
        ' and the method returns before the list is touched.
        If WebBrowser.DocumentText.Contains("/komponente:") = False Then
            Meldung.Msg("Die LiveUpdate-Funktion kann nicht ausgeführt werden." + vbCrLf + vbCrLf + "Entweder ist der Rechner nicht mit dem Internet verbunden oder der Update-Server ist derzeit nicht erreichbar.")
            Exit Sub
        End If

        Statustext.Text = "Steuerdatei wird gelesen..." + vbCrLf + vbCrLf
        Dateiliste.Items.Clear()
        DateiIndex.Items.Clear()
        Me.Ok_Button.Enabled = False
        Call doevent()

        ' Fehlerstatus und FallBack initialisieren
        Fehlermeldung = ""
        NeuesSetup = False

        ' Steuerdatei lesen
        Dim Verbindungsversuch, VersionK, VersionS As Long, IsNewVersion, Ergänzung As Boolean

        Verbindungsversuch = 0
        Verbindungsversuch = Verbindungsversuch + 1
        Statustext.Text += "Zugriff auf Updateserver " & Verbindungsversuch & ". Versuch" + vbCrLf
        Call doevent()

        ' Saving the page text to disk lets it be read line by line with the Visual Basic file
        ' functions.
        FileOutput("update.txt", WebBrowser.DocumentText)

        If File.Exists("update.txt") Then

            KomponenteAnzahl = 0
            ' Uses file number 1; the FileClose() call after the loop closes all open Visual Basic
            ' file numbers.
            FileOpen(1, "update.txt", OpenMode.Input)
            Do Until EOF(1)

                ' Kategorie Standard setzen und ggf. Kategorieänderung
                Ergänzung = True

                ' Eine Dateizeile lesen
                Zeile = " " + Trim(LineInput(1))

                ' Trennerkorrektur, Leerzeichen etc.
                Zeile = ReplaceAll(Zeile, " :", ":")
                ' Spaces around colons are removed, so "url : x" becomes "url:x"; tabs become
                ' spaces and double spaces are reduced, because the line is later split at " /".
                Zeile = ReplaceAll(Zeile, ": ", ":")
                Zeile = ReplaceAll(Zeile, vbTab, " ")
                Zeile = ReplaceAll(Zeile, vbTab, " ")
                Zeile = ReplaceAll(Zeile, "  ", " ")

                ' Überspringe Kommentarzeilen, die nicht mit "'" anfangen und prüfe auf /Komponente Bezeichner
                If Trim(Zeile).StartsWith("'") = False And InStr(LCase(Zeile), "/komponente:") Then

                    ' Erweitere das Komponenten-Array in x-Richtung
                    KomponenteSplit = Split(Zeile, " /")

                    ' Grows the table to KomponenteAnzahl + 1 columns and keeps earlier ones; on
                    ' the third component line, for example, KomponenteAnzahl is 2 and the bounds
                    ' become (5, 2).
                    ReDim Preserve Komponente(KomponenteAnzahlParameter, KomponenteAnzahl)

                    ' Splitte die Zeile in einzelne Komponentenwerte
                    For Each KomponenteWert As String In KomponenteSplit
                        ' InStr is 1-based, so Substring(InStr(piece, ":")) starts just after the
                        ' first colon; for example "version:1.2" has its colon at position 8 and
                        ' Substring(8) gives "1.2". Keys are found by containment anywhere in the
                        ' piece.
                        If InStr(LCase(KomponenteWert), "kategorie:") Then Komponente(KomponenteTyp.Kategorie, KomponenteAnzahl) = LCase(KomponenteWert.Substring(InStr(KomponenteWert, ":")))
                        If InStr(LCase(KomponenteWert), "komponente:") Then Komponente(KomponenteTyp.Name, KomponenteAnzahl) = KomponenteWert.Substring(InStr(KomponenteWert, ":"))
                        If InStr(LCase(KomponenteWert), "version:") Then Komponente(KomponenteTyp.Version, KomponenteAnzahl) = LCase(KomponenteWert.Substring(InStr(KomponenteWert, ":")))
                        If InStr(LCase(KomponenteWert), "vergleich:") Then Komponente(KomponenteTyp.Vergleich, KomponenteAnzahl) = KomponenteWert.Substring(InStr(KomponenteWert, ":"))
                        If InStr(LCase(KomponenteWert), "url:") Then Komponente(KomponenteTyp.Url, KomponenteAnzahl) = KomponenteWert.Substring(InStr(KomponenteWert, ":"))
                        If InStr(LCase(KomponenteWert), "ziel:") Then Komponente(KomponenteTyp.Ziel, KomponenteAnzahl) = KomponenteWert.Substring(InStr(KomponenteWert, ":"))
                    Next

                    ' Kategorieprüfung
                    If Komponente(KomponenteTyp.Kategorie, KomponenteAnzahl) <> "alle" And InStr(cmdKategorie, Komponente(KomponenteTyp.Kategorie, KomponenteAnzahl)) = 0 Then Ergänzung = False

                    ' Wenn Vergleich vorhanden, dann prüfe auf die Existenz der Datei
                    If File.Exists(Komponente(KomponenteTyp.Vergleich, KomponenteAnzahl)) Then
                        ' The local file's numeric version is compared below with the version the
                        ' list gives.
                        VersionK = Dateiversion(Komponente(KomponenteTyp.Vergleich, KomponenteAnzahl), Dallemex.Version.Versionstyp.Numerisch)
                    Else
                        ' A missing comparison file counts as version 0, so any list version above
                        ' 0 is treated as new.
                        VersionK = 0
                    End If

                    ' The list's version text, converted so it can be compared with VersionK as a
                    ' Long.
                    VersionS = Dateiversion(Komponente(KomponenteTyp.Version, KomponenteAnzahl))

                    ' A newer setup entry overrides the category filter and empties the list, so
                    ' only the setup line stays visible; the Exit Do further down then stops
                    ' parsing, which leaves it as column KomponenteAnzahl - 1.
                    If Komponente(KomponenteTyp.Kategorie, KomponenteAnzahl) = "setup" And VersionK < VersionS Then
                        NeuesSetup = True
                        Ergänzung = True
                        Dateiliste.Items.Clear()
                    End If

                    ' Newer entries are pre-checked and current ones are not; a current entry can
                    ' still be checked by hand to load it again.
                    If Ergänzung Then
                        If VersionK < VersionS Then
                            IsNewVersion = True
                            Dateiliste.Items.Add(Komponente(KomponenteTyp.Name, KomponenteAnzahl) + " (neue Version - " + Komponente(KomponenteTyp.Version, KomponenteAnzahl) + ")", True)
                        Else
                            Dateiliste.Items.Add(Komponente(KomponenteTyp.Name, KomponenteAnzahl) + " (ist aktuell)", False)
                        End If

                        ' Keeps Dateiliste position i paired with Komponente column DateiIndex(i);
                        ' LadeUpdates maps a checked item back through this pairing.
                        DateiIndex.Items.Add(KomponenteAnzahl)

                    End If

                    ' Komponeten-Iterator erhöhen
                    KomponenteAnzahl = KomponenteAnzahl + 1

                    ' Wenn es sich um ein neues Setup handelt, dann brauche ich nur eine Komponente
                    If NeuesSetup Then Exit Do

                End If
            Loop
            ' Closes every open file number, including number 1 used above.
            FileClose()

            ' Reports the installed version of the program file named by /programm.
            Statustext.Text = "Sie haben " & cmdProjekt & " Version " & Dateiversion(cmdProgramm, Dallemex.Version.Versionstyp.Text) & " installiert" & vbCrLf & vbCrLf
            If NeuesSetup = False Then
                ' IsNewVersion is a local that starts False and is only ever set, so one newer
                ' entry is enough to enable OK.
                If IsNewVersion Then
                    Me.Ok_Button.Enabled = True
                    Statustext.Text += "Es wurden aktualisierte Programmkomponenten gefunden. Klicken Sie auf die Download-Taste um das LiveUpdate auszuführen." + vbCrLf + vbCrLf
                Else
                    Statustext.Text += "Alle Programmkomponenten sind aktuell." + vbCrLf + vbCrLf
                End If

                Statustext.Text += "Bei Bedarf können die aufgelisteten Komponenten nochmals geladen werden. Klicken Sie auf den entsprechenden Eintrag in der Liste bis vor dem Eintrag ein Häkchen erscheint."
            Else
                Statustext.Text += "Es wurden aktualisierte Programmkomponenten gefunden. Klicken Sie auf die Download-Taste um das LiveUpdate auszuführen." + vbCrLf + vbCrLf
                Meldung.Msg("Es wurden aktualisierte Programmkomponenten gefunden und es ist eine Neuinstallation des Programms erforderlich.##Klicken Sie auf die ""Laden""-Schaltfläche um das LiveUpdate auszuführen.", Meldung.Stil.Exklamation, , , "Neuinstallation des Programm erforderlich")
                Me.Ok_Button.Enabled = True
            End If

        Else
            ' Reached only when update.txt is missing after the page text was written.
            Statustext.Text += Fehlermeldung + vbCrLf + vbCrLf + "Steuerdatei konnte nicht gelesen werden. Versuchen Sie es zu einen späteren Zeitpunkt noch einmal."
            Meldung.Msg(Fehlermeldung, Meldung.Stil.Stoplicht)
        End If

        ' The parsed data lives on in Komponente and the two lists, so the text file is no longer
        ' needed.
        If File.Exists("update.txt") Then Kill("update.txt")
    End Sub

    ''' <summary>
    ''' Downloads each checked entry into Updates, unzips zip files and copies the results to the
    ''' entry's target. It stops with False at the first failed download or unzip, and later entries
    ''' are not processed.
    ''' </summary>
    Function LadeUpdates()
        ' Updates nach Arbeitsverzeichnis herunterladen und entpacken
        Statustext.Text = "LiveUpdate wird ausgeführt" + vbCrLf + vbCrLf
        ' Deletes the Updates folder, so each entry's files are the only ones there when
        ' VerschiebeDateien runs.
        Call Aufräumen()

        If Not Directory.Exists("Updates") Then

            Directory.CreateDirectory("Updates")

        End If

        Dim Index, i As Integer
        Dim ZielDatei As String

        For i = 0 To Dateiliste.CheckedItems.Count - 1
            ' IndexOf finds the first item with equal text, and that position indexes DateiIndex
            ' to give the Komponente column; with visible rows for columns 0 and 3, checking the
            ' second item gives Index 3. Two entries with the same text map to the first one.
            Index = DateiIndex.Items(Dateiliste.Items.IndexOf(Dateiliste.CheckedItems(i)))
            ' The local file name is the last part of the URL; for example ".../hilfe.zip" gives
            ' hilfe.zip.
            ZielDatei = Path.GetFileName(Komponente(KomponenteTyp.Url, Index))
            Statustext.Text += "Komponente: " + Komponente(KomponenteTyp.Name, Index) + vbCrLf
            Call doevent()

            If Download(Komponente(KomponenteTyp.Url, Index), "Updates\" + ZielDatei) Then
                Statustext.Text += "   - erfolgreich geladen" + vbCrLf
                Call doevent()

                ' The extension is compared in lower case, so .ZIP is unpacked too; the archive is
                ' then made writable and deleted, so it is not copied to the target.
                If Path.GetExtension(LCase(ZielDatei)) = ".zip" Then
                    If Not MyLiveUpdate.entpacken("Updates", ZielDatei) Then
                        LadeUpdates = False
                        Exit Function
                    Else
                        SetAttr("Updates\" + ZielDatei, vbNormal)
                        Kill("Updates\" + ZielDatei)
                        Statustext.Text += "   - entpackt" + vbCrLf
                        Call doevent()
                    End If
                End If

                Statustext.Text += "   - aktualisiert" + vbCrLf + vbCrLf
                Call doevent()

                ' Copies the files now, while Index still selects this entry's Ziel folder.
                Call VerschiebeDateien(Index)
            Else
                ' Fehlermeldung holds the message that Download produced for this failure.
                Meldung.Msg(Fehlermeldung, Meldung.Stil.Stoplicht)
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' The setup variant handles only the last parsed column, which LeseUpdate left as the setup
    ''' entry when it stopped parsing.
    ''' </summary>
    Function LadeSetup()
        ' Setup nach Arbeitsverzeichnis herunterladen und entpacken
        Dim Index As Integer
        Dim ZielDatei As String

        Statustext.Text = "LiveUpdate wird ausgeführt" + vbCrLf + vbCrLf
        Call Aufräumen()

        If Not Directory.Exists("Updates") Then
            Directory.CreateDirectory("Updates")
        End If

        Index = KomponenteAnzahl - 1
        ZielDatei = Path.GetFileName(Komponente(KomponenteTyp.Url, Index))
        Statustext.Text += "Komponente: Setup" + vbCrLf

        Call doevent()

        If Download(Komponente(KomponenteTyp.Url, Index), "Updates\" + ZielDatei) Then
            Statustext.Text += "   - erfolgreich geladen" + vbCrLf
            Call doevent()

            If Path.GetExtension(LCase(ZielDatei)) = ".zip" Then
                If Not MyLiveUpdate.entpacken("Updates", ZielDatei) Then
                    Return False
                Else
                    SetAttr("Updates\" + ZielDatei, vbNormal)
                    Kill("Updates\" + ZielDatei)
                    Statustext.Text += "   - entpackt" + vbCrLf
                    Call doevent()
                End If
            End If

            ' For a zip the unpacked files are copied; for a plain file the download itself lands
            ' in the Ziel folder, where SetupAusführen looks for it.
            Call VerschiebeDateien(Index)
            Call doevent()
        Else
            Meldung.Msg(Fehlermeldung, Meldung.Stil.Stoplicht)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Starts the uninstaller under the Windows folder's uninstall\&lt;project&gt;\setup.exe if it
    ''' exists, otherwise the downloaded setup, and then ends the process. The setup path is built
    ''' the same way as the target path in VerschiebeDateien.
    ''' </summary>
    Sub SetupAusführen()
        Dim Index As Integer
        Dim SetupFile, UninstallFile As String

        Index = KomponenteAnzahl - 1
        SetupFile = Backslash(Arbeitsverzeichnis + Komponente(KomponenteTyp.Ziel, Index))
        SetupFile = SetupFile + Path.GetFileName(Komponente(KomponenteTyp.Url, Index))

        UninstallFile = Backslash(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
        UninstallFile = UninstallFile + "uninstall\" + cmdProjekt + "\setup.exe"
        If File.Exists(UninstallFile) Then
            Meldung.Msg("Es wird jetzt das Programm für die " + cmdProjekt + "-Deinstallation gestartet.##Führen Sie die Deinstallation und anschließend eine erneute Installation durch.", Meldung.Stil.Information)
            Shell(UninstallFile, AppWinStyle.NormalFocus)
            End
        Else
            Shell(SetupFile, AppWinStyle.NormalFocus)
            End
        End If

    End Sub

#Region " Funktionen "

    ''' <summary>
    ''' Streams the HTTP response in chunks into Ziel and advances the progress bar. It returns True
    ''' on success, or False with the reworded error in Fehlermeldung and in the status text.
    ''' </summary>
    Function Download(ByVal Quelle As String, ByVal Ziel As String)

        ' Dateien herunterladen
        Dim BR As BinaryReader
        ' bByte(1024) has 1025 elements; each read uses only the first 1024.
        Dim bByte(1024) As Byte
        Dim nRead As Integer
        Dim BW As BinaryWriter, FS As FileStream
        Dim response As HttpWebResponse
        Dim request As HttpWebRequest
        Dim Err As Exception
        Dim fehlerMsg As String

        ' Fehlerstatus und FallBack initialisieren
        Fehlermeldung = ""

        Try

            request = HttpWebRequest.Create(Quelle)
            ' The 5000 ms timeout applies to obtaining the response.
            request.Timeout = 5000
            response = request.GetResponse

            Try
                ' ContentLength is -1 when the server sends no length, and assigning that throws;
                ' the error is swallowed, so the download goes on without a usable maximum.
                ProgressBar1.Maximum = response.ContentLength
                ProgressBar1.Visible = True
            Catch E1 As Exception
            End Try

            FS = New FileStream(Ziel, FileMode.Create)
            BR = New BinaryReader(response.GetResponseStream)
            BW = New BinaryWriter(FS)

            Do
                ' Read returns up to 1024 bytes and returns 0 at the end of the stream, and Loop
                ' While treats 0 as False, which ends the loop; each chunk is written before the
                ' next read.
                nRead = BR.Read(bByte, 0, 1024)
                BW.Write(bByte, 0, nRead)
                Application.DoEvents()
                Try
                    ' A value beyond Maximum throws and is ignored, for example when the length
                    ' was unknown.
                    ProgressBar1.Value += nRead
                    ProgressBar1.Update()
                Catch E1 As Exception
                End Try
            Loop While nRead
            BW.Close()
            BR.Close()
            FS.Close()

        Catch Err

            ' Rewords the message: "URI" becomes "URL" and a "(404) " marker is replaced by the
            ' requested file name on its own lines.
            fehlerMsg = Err.Message
            fehlerMsg = Replace(fehlerMsg, "URI", "URL")
            fehlerMsg = Replace(fehlerMsg, "(404) ", vbNewLine + vbNewLine + Path.GetFileName(Quelle) + vbNewLine + vbNewLine)

            Statustext.Text += fehlerMsg + vbCrLf + vbCrLf
            Fehlermeldung = fehlerMsg

            ' Closes whatever was opened and ignores secondary errors, so the False result still
            ' comes back.
            Try
                If BR IsNot Nothing Then BR.Close()
                If response IsNot Nothing Then response.Close()
                If BW IsNot Nothing Then BW.Close()
                If FS IsNot Nothing Then FS.Close()
            Catch E1 As Exception
            End Try

            Return False

        End Try

        ' The bar is hidden and reset only after a successful download.
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0
        Return True

    End Function

#End Region

    ''' <summary>
    ''' Saves the frequency as a day count and the current time under the project, removes temporary
    ''' files, and starts luc.exe with the program name when both files exist. It then ends the
    ''' process. On Error Resume Next lets each step run even when an earlier one fails.
    ''' </summary>
    Sub ProgrammBeenden()
        On Error Resume Next

        ' Kopiere hier die Kommandozeilenparameter in die Registry
        SaveSettings(cmdProjekt, "Frequenz", Frequenz(FrequenzValue.Text, True))
        SaveSettings(cmdProjekt, "Datum", Now)

        Call Aufräumen()

        If File.Exists("luc.exe") Then
            ' Programmstart bzw. lokales LiveUpdate ausführen
            If File.Exists(cmdProgramm) Then Shell("luc.exe " + cmdProgramm, AppWinStyle.NormalFocus)
        Else
            Meldung.Msg("Stellen Sie sicher das alle Programmkomponenten ordnungsgemäß installiert sind. Ggf. führen Sie eine erneute Installation durch.", Meldung.Stil.Stoplicht, , , "Das Programm luc.exe wurde nicht gefunden")
        End If


        End
    End Sub

    ''' <summary>
    ''' Stores the value under a fixed application name, with the project as section, in the Visual
    ''' Basic SaveSetting area of the current user's registry.
    ''' </summary>
    Private Shared Sub SaveSettings(ByVal Projekt As String, ByVal Schlüssel As String, ByVal Wert As String)
        Call SaveSetting("DallemexLiveUpdate", Projekt, Schlüssel, Wert)
    End Sub

    ''' <summary>
    ''' Reads from the same area as SaveSettings and returns StandardWert when the key is absent.
    ''' </summary>
    Private Shared Function GetSettings(ByVal Projekt As String, ByVal Schlüssel As String, Optional ByVal StandardWert As Object = "") As Object
        Return GetSetting("DallemexLiveUpdate", Projekt, Schlüssel, StandardWert)
    End Function

    Private Sub Dateiliste_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dateiliste.MouseUp
        ' OK is enabled only while at least one entry is checked; the state is read again on each
        ' mouse release.
        If Dateiliste.CheckedItems.Count = 0 Then
            Me.Ok_Button.Enabled = False
        Else
            Me.Ok_Button.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Deletes Setup and Updates recursively and the control file; On Error Resume Next skips
    ''' failures such as a missing folder.
    ''' </summary>
    Sub Aufräumen()
        On Error Resume Next

        Directory.Delete("Setup", True)
        Directory.Delete("Updates", True)
        If File.Exists("update.txt") Then Kill("update.txt")
    End Sub

    ''' <summary>
    ''' Copies each file under Updates to the same relative path below the entry's target folder and
    ''' creates folders as needed. If a copy fails, the file goes to the matching path under
    ''' "LiveUpdate Fehler" instead. Each source file is then made writable and deleted.
    ''' </summary>
    Sub VerschiebeDateien(ByVal Index As Integer)
        Dim VerschiebeDatei As String
        Dim Zielordner As String = Backslash(Arbeitsverzeichnis + Komponente(KomponenteTyp.Ziel, Index))
        Dim Fehlerordner As String = Backslash(Arbeitsverzeichnis + "LiveUpdate Fehler\" + Komponente(KomponenteTyp.Ziel, Index))

        For Each DateiName As String In Directory.GetFiles("Updates", "*.*", SearchOption.AllDirectories)

            ' Substring(7) drops "Updates" but keeps the separator: "Updates\doc\a.txt" becomes
            ' "\doc\a.txt".
            VerschiebeDatei = DateiName.Substring(7)

            If Not Directory.Exists(Path.GetDirectoryName(Zielordner + VerschiebeDatei)) Then Directory.CreateDirectory(Path.GetDirectoryName(Zielordner + VerschiebeDatei))

            Try
                ' If copying to the target throws, for example because a file there is in use, the
                ' catch sends the file to the error folder instead.
                FileCopy(DateiName, Zielordner + VerschiebeDatei)
            Catch ex As Exception
                If Not Directory.Exists(Path.GetDirectoryName(Fehlerordner + VerschiebeDatei)) Then Directory.CreateDirectory(Path.GetDirectoryName(Fehlerordner + VerschiebeDatei))
                FileCopy(DateiName, Fehlerordner + VerschiebeDatei)
            End Try

            SetAttr(DateiName, vbNormal)
            Kill(DateiName)

        Next
    End Sub

    ''' <summary>
    ''' Converts between the frequency box text and a day count. With speichern True, text becomes a
    ''' number, and unknown text such as "einmal am Tag" gives 1. Otherwise a number becomes text,
    ''' and anything other than -1, 0, 7 or 28 shows "einmal am Tag". Numbers leave through the
    ''' String return type, so 7 returns as "7".
    ''' </summary>
    Function Frequenz(ByVal Wert As String, Optional ByVal speichern As Boolean = False) As String
        If speichern Then
            Select Case Wert
                Case "bei jedem Programmstart"
                    Return 0
                Case "einmal pro Woche"
                    Return 7
                Case "einmal pro Monat"
                    Return 28
                Case "nie"
                    Return -1
                Case Else
                    Return 1
            End Select
        Else
            ' Each Case compares the string Wert with a number by implicit conversion; for example
            ' "28" matches Case 28.
            Select Case Wert
                Case -1
                    Return "nie"
                Case 0
                    Return "bei jedem Programmstart"
                Case 7
                    Return "einmal pro Woche"
                Case 28
                    Return "einmal pro Monat"
                Case Else
                    Return "einmal am Tag"
            End Select
        End If
    End Function

    Private Sub WebBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser.DocumentCompleted
        ' Releases the wait loop in LeseUpdate once the browser reports the document as completed.
        DokumentLoad = False
    End Sub
End Class
