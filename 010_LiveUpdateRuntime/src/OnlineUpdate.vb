' Checks whether newer program components are listed in a remote update list and starts an
' external updater. PrüfeAufNeuesUpdate first reads the project's check frequency and last check
' date through MyLiveUpdate. If the waiting interval has not passed, it stops there. Otherwise it
' downloads the list to update.txt in the startup folder, compares each listed component version
' with the local file, and asks the user before returning Status.IstNeu. StartLiveUpdate passes
' the project, category, start program and list URL to liveupdate.exe as command-line switches.
' The saved "Datum" setting is shared state: each completed check rewrites it, and declining with
' the extra option moves it into the future.
Imports Dallemex
Imports Dallemex.Meldung
Imports Dallemex.Ini
Imports Dallemex.MyStrings
Imports Dallemex.Online
Imports System.IO
Imports Dallemex.Version

Public Class OnlineUpdate

    ''' <summary>
    ''' Holds both the stored check frequency (-2 and up) and the check results (-3 to -6), so the
    ''' frequency can be tested numerically in the Select below.
    ''' </summary>
    Enum Status
        SteuerdateiNichtGefunden = -6
        IstNichtOnline = -5
        IstNeu = -4
        ''' <summary>
        ''' This is an alias with the same value, -4, so either name compares equal.
        ''' </summary>
        OnlineUpdateVorhanden = IstNeu
        IstOK = -3
        Erstmalig = -2
        KeineÜberprüfung = -1
        BeiProgrammstart = 0
        ''' <summary>
        ''' Any stored value of 1 or more is handled by the Is &gt;= 1 case, which waits that value
        ''' times 20 hours.
        ''' </summary>
        NachTagen = 1
    End Enum


    ''' <summary>
    ''' Prüft auf ein neues LiveUpdate. Muss als erstes im Ladevorgang eines Projektes plaziert werden.
    ''' </summary>
    ''' <param name="Projekt">Name des Projektes</param>
    ''' <param name="UrlUpdateliste">Internetadresse der Updateliste mit den Informationen über die Activeupdate-Dateien.
    ''' Ein Beispiel findet in der Datei "update.txt" im Anhang.</param>
    ''' <param name="KeineOnlineMeldung">Kein Meldungsfenster einblenden.</param>
    ''' <param name="Kategorie">Angabe welche Kategorie der Updates abzurufen ist. Es können nur die 
    ''' Komponenten auf Aktualität geprüft werden, die entsprechend gekennzeichnet sind. Über mehrere Kategorien ist 
    ''' ein Semikolon zu trennen.</param>
    ''' <returns>Als Ergebnis der Funktion wird Status.IstNeu zurückgegeben, wenn bei der Überprüfung neue Updates
    ''' gefunden wurden und ein LiveUpdate gestartet werden muss.</returns>
    Public Shared Function PrüfeAufNeuesUpdate(ByVal Projekt As String, ByVal UrlUpdateliste As String, Optional ByVal KeineOnlineMeldung As Boolean = False, Optional ByVal Kategorie As String = "alle") As Status
        Dim Programmordner As String = Backslash(Application.StartupPath)

        ' Kommt aus der Zeit der Nutzung einer eigenen INI-Datei. Jetzt werden die Einstellungen über MyLiveUpdate gespeichert.
        If System.IO.File.Exists(Programmordner & "LiveUpdate.ini") Then
            Dim Frequenz As Status = IniLese("Standard", "Frequenz", Status.Erstmalig, Programmordner & "LiveUpdate.ini")
            MyLiveUpdate.SaveSettings(Projekt, "Frequenz", Frequenz)
            MyLiveUpdate.SaveSettings(Projekt, "Datum", IniLese("Standard", "Datum", Now, Programmordner & "LiveUpdate.ini"))
            ' Deleting the INI after copying its values makes this migration run only once; later
            ' calls read MyLiveUpdate alone.
            Kill(Programmordner & "LiveUpdate.ini")
        End If

        ' A project with no saved frequency gets Erstmalig, which opens the settings dialog; a
        ' missing date defaults to Now.
        Dim Frequenz1 As Status = MyLiveUpdate.GetSettings(Projekt, "Frequenz", Status.Erstmalig)

        Dim Datum As Date = MyLiveUpdate.GetSettings(Projekt, "Datum", Now)

        Dim AktuelleDateiVersion As Long

        ' The list's category text is lowercased too, so the containment test below ignores case.
        Kategorie = LCase(Kategorie)

        Dim z As Uri
        ' The URL is parsed before any dialog or network access, and z.Host is reused in the
        ' offline message.
        Try
            z = New Uri(UrlUpdateliste)
        Catch ex As Exception
            If Not KeineOnlineMeldung Then
                Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Fehler", "")
            End If
            Return Status.SteuerdateiNichtGefunden
        End Try


        Select Case Frequenz1
            Case Status.Erstmalig
                ' After the dialog, Exit Function returns the enum's default 0 (BeiProgrammstart),
                ' and this call does no download.
                Dim oForm As New LiveUpdate
                oForm.Projekt.Text = Projekt
                oForm.ShowDialog()
                Exit Function

            Case Status.KeineÜberprüfung
                Return Frequenz1
            Case Status.BeiProgrammstart
                ' Checks within 30 seconds of Datum are skipped; a Datum in the future gives a
                ' negative difference and is skipped as well.
                If DateDiff(DateInterval.Second, Datum, Now) < 30 Then Return Status.IstOK
            Case Is >= 1
                ' Example: Frequenz1 = 3 checks only after 60 hours. Stored values from -3 to -6
                ' match no case and fall through to a check every time.
                If DateDiff(DateInterval.Hour, Datum, Now) < Frequenz1 * 20 Then Return Status.IstOK
        End Select


        If Not IstOnline(UrlUpdateliste) Then
            If Not KeineOnlineMeldung Then
                Meldung.Msg("Entweder ist der Rechner nicht mit dem Internet verbunden oder der Update-Server """ & z.Host & """ ist derzeit nicht erreichbar.",
                            Meldung.Stil.Stopp, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1,
                            "Die LiveUpdate-Funktion kann nicht ausgeführt werden.", "", False, "", False)
            End If
            Return Status.IstNichtOnline
        End If

        If Dallemex.Online.HttpDownload.Show(UrlUpdateliste, Programmordner & "update.txt", False, False, 15000) Then

            Dim Rückgabe As Status = Status.IstOK
            Dim version As Long
            Dim Kategorien As String = ""
            Dim nr As Long = FreeFile()
            FileOpen(nr, Programmordner & "update.txt", OpenMode.Input)

            Do While Not EOF(nr)

                ' The leading space lets a line that begins with /komponente split on " /" like
                ' later switches. The replacements turn "version : 1.2" into "version:1.2".
                Dim Zeile As String = " " & Trim(LineInput(nr))
                Zeile = ReplaceAll(Zeile, " :", ":")
                Zeile = ReplaceAll(Zeile, ": ", ":")
                Zeile = ReplaceAll(Zeile, vbTab, " ")
                Zeile = ReplaceAll(Zeile, vbTab, " ")
                Zeile = ReplaceAll(Zeile, "  ", " ")

                ' Lines starting with an apostrophe are skipped as comments; only lines containing
                ' /komponente describe a component.
                If Not Trim(Zeile).StartsWith("'") And InStr(LCase(Zeile), "/komponente") Then

                    ' Parts are read left to right, so kategorie: and version: must come before
                    ' vergleich:. Kategorien and version keep earlier lines' values when a line
                    ' omits them.
                    Dim Teile() As String = Split(Zeile, " /")
                    For Each Teil As String In Teile
                        ' InStr is 1-based, so Substring(InStr(...)) returns the text after the
                        ' first colon: for "kategorie:haupt", InStr gives 10 and the result is
                        ' "haupt".
                        If InStr(LCase(Teil), "kategorie:") Then Kategorien = Teil.Substring(InStr(Teil, ":"))

                        If InStr(LCase(Teil), "version:") Then version = Dateiversion(Teil.Substring(InStr(Teil, ":")))

                        If InStr(LCase(Teil), "vergleich:") Then
                            ' A component counts when its category text occurs inside the caller's
                            ' string, for example "alle;extra" matches a component tagged "extra".
                            If InStr(Kategorie, LCase(Kategorien)) > 0 Then
                                ' Only the first colon is cut, so "vergleich:C:\a.dll" yields
                                ' "C:\a.dll". A missing local file counts as outdated, and a
                                ' relative path resolves against the current directory.
                                If File.Exists(Teil.Substring(InStr(Teil, ":"))) Then
                                    Try
                                        ' If reading the local version throws, the exception is
                                        ' swallowed and the component is not reported.
                                        AktuelleDateiVersion = Dateiversion(Teil.Substring(InStr(Teil, ":")))
                                        If version > AktuelleDateiVersion Then
                                            Rückgabe = Status.IstNeu
                                            ' Exit Do stops at the first outdated component but
                                            ' still reaches FileClose.
                                            Exit Do
                                        End If
                                    Catch ex As Exception

                                    End Try
                                Else
                                    Rückgabe = Status.IstNeu
                                    Exit Do
                                End If
                            End If
                        End If
                    Next
                End If
            Loop

            FileClose(nr)

            If File.Exists(Programmordner & "update.txt") Then Kill(Programmordner & "update.txt")

            ' Saving Now restarts the frequency interval whether or not anything new was found.
            MyLiveUpdate.SaveSettings(Projekt, "Datum", Now)

            If Rückgabe = Status.IstNeu Then
                If Meldung.Msg("Möchten Sie das LiveUpdate starten?", Meldung.Stil.Fragen, Meldung.Buttons.YesNo, Meldung.ButtonDefault.Button1,
                               "Es wurden neue Programmkomponenten gefunden", "", True, "später noch einmal nachfragen", False) <> Meldung.Ergebnis.Yes Then
                    ' Datum is moved 12 hours ahead; with Frequenz 1 (20 hours), the next check
                    ' then waits 32 hours.
                    If ReturnZusatzoption Then MyLiveUpdate.SaveSettings(Projekt, "Datum", DateAdd(DateInterval.Hour, 12, Now))
                    ' Declining returns IstOK so the caller does not start the updater.
                    Return Status.IstOK
                End If
            End If
            Return Rückgabe
        Else
            If Not KeineOnlineMeldung Then
                Meldung.Msg("Die Datei """ & Path.GetFileName(UrlUpdateliste) & """ wurde nicht gefunden.", Meldung.Stil.Stopp, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1,
                "Die LiveUpdate-Funktion kann nicht ausgeführt werden.", "", False, "", False)
            End If
            ' The same result is used for a malformed URL, so callers cannot tell the two cases
            ' apart.
            Return Status.SteuerdateiNichtGefunden
        End If


    End Function

    ''' <summary>
    ''' Startet die Autonome EXE-Komponente "LiveUpdate.exe"
    ''' </summary>
    ''' <param name="Projektname">Name des Projektes.</param>
    ''' <param name="ProjektStartExe">Name der Startdatei des Projektes.</param>
    ''' <param name="UrlUpdateliste">Internetadresse der Steuerdatei</param>
    ''' <param name="Kategorie">Es können über mehrere Kategorien angegeben werden, die nach Prüfung und Updaten 
    ''' als aktuell gekennzeichnet werden. Gibt es für einen Satz Dateien verschiedene Kategorien, sind die Kategorien 
    ''' über Semikolon zu trennen.</param>
    Public Shared Sub StartLiveUpdate(ByVal Projektname As String, ByVal ProjektStartExe As String, ByVal UrlUpdateliste As String,
                                      Optional ByVal Kategorie As String = "alle")

        ' The Uri is built only to reject a malformed address before launching anything.
        Try
            Dim z As New Uri(UrlUpdateliste)
        Catch ex As Exception
            Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Fehler", "")
            Exit Sub
        End Try

        ' The relative name means liveupdate.exe is looked up in the current directory, not
        ' necessarily the startup folder.
        If File.Exists("liveupdate.exe") Then
            Try
                ' The third argument 0 is False for Wait, so Shell returns immediately and the
                ' caller keeps running alongside the updater.
                Shell("liveupdate.exe /projekt:" & Projektname & " /kategorie:" & Kategorie & _
                      " /programm:" & ProjektStartExe & " /url:" & UrlUpdateliste, AppWinStyle.NormalFocus, 0)
            Catch ex As Exception
                Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "Fehler", "")
            End Try
        Else
            Meldung.Msg("Die Datei ""liveupdate.exe"" wurde nicht gefunden.", Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1)
        End If

    End Sub

End Class
