' Part of the FileLogger main form covering start-up and restoring files from a profile's backup.
' On the first Shown event it finishes start-up and stores the current Dallemex version as
' NewsVersion in the program ini. One handler resets the synchronisation state of the Quelldateien
' rows in the database and then reloads them for the selected profile.
' AlleQuellenWiederherstellen, reached from a context menu and a toolbar button, copies changed or
' missing files from the profile's zielordner back into its quellordner, showing progress and
' optionally shutting down afterwards.
Imports Dallemex
Imports Database

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

#Region "Formload / Formstart"
    Private Sub FileLogger_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The Formstart flag keeps these start-up steps to the first Shown event, and AboutBoxForm
        ' is closed once the main form is visible.
        If Formstart = False Then
            Formstart = True
            Show()
            Doevent(0)
            AboutBoxForm.Close()
        End If

        Dim News As Object
        News = Ini.IniLese("Standard", "NewsVersion", "", ProgrammIni)
        ' The version is joined as Major.Minor.Build, e.g. 2, 1, 7 gives "2.1.7", and the ini
        ' value is rewritten only when it differs from that.
        If News <> (Dallemex.Version.Major & "." & Dallemex.Version.Minor & "." & Dallemex.Version.Build) Then
            Ini.IniSchreibe("Standard", "NewsVersion", Dallemex.Version.Major & "." & Dallemex.Version.Minor & "." & Dallemex.Version.Build, ProgrammIni)
        End If
    End Sub
#End Region

    Private Sub QuellordnerWiederherstellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuellordnerWiederherstellen.Click
        ' Fragments passed to Sql form one statement that the following DBE call runs.
        ' aktualisiert=-1 marks the rows to process, and only the final update clears it back to
        ' 0, so this order must be kept.
        Datenbank.DBO("")
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.aktualisiert = -1 WHERE (((Quelldateien.aktualisiert)=0));")
        Datenbank.DBE("", True, True)

        ' Marked rows whose synchronstatus_original is 3 to 7 get current status 4. For example,
        ' original 5 becomes current 4, original 1 becomes 8 in the next step, and original 2
        ' keeps its current status.
        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 4)
        Datenbank.Sql("WHERE aktualisiert=-1 AND")
        Datenbank.Sql("(")
        Datenbank.Sql("synchronstatus_original=" & 3 & "")
        Datenbank.Sql("or synchronstatus_original=" & 4 & "")
        Datenbank.Sql("or synchronstatus_original=" & 5 & "")
        Datenbank.Sql("or synchronstatus_original=" & 6 & "")
        Datenbank.Sql("or synchronstatus_original=" & 7 & "")
        Datenbank.Sql(")")
        Datenbank.DBE("", True, True)

        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 8)
        Datenbank.Sql("WHERE aktualisiert=-1 AND")
        Datenbank.Sql("(")
        Datenbank.Sql("synchronstatus_original=" & 1 & "")
        Datenbank.Sql(")")
        Datenbank.DBE("", True, True)

        Datenbank.Sql("UPDATE Quelldateien SET Quelldateien.aktualisiert = 0 ")
        Datenbank.DBE("", True, True)
        Datenbank.DBC()

        Dim ProfilID As Long
        ' With no node selected, or a Tag that won't convert, the exception falls back to profile
        ' 1.
        Try
            ProfilID = TreeViewProfile.SelectedNode.Tag
        Catch ex As Exception
            ProfilID = 1
        End Try

        SynchrondateienEinlesen(ProfilID)
    End Sub

    Private Sub CMenüAlleQuelleWiederherstellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüAlleQuelleWiederherstellen.Click
        AlleQuellenWiederherstellen()
    End Sub

    Sub AlleQuellenWiederherstellen()
        Dim Ergebnis As Meldung.Ergebnis
        Dim Quellpfad As String
        Dim Zielpfad As String
        Dim Datei As String, Dateiquelle As String
        Dim DateienQuelle As String()
        Dim kopieren As Boolean
        Dim erfolgreich As Boolean
        Dim abgebrochen As Boolean

        'Quelle und Zielordner

        If TreeViewProfile.SelectedNode Is Nothing Then Exit Sub
        Datenbank.DBO("")
        Datenbank.Sql("select * from profile where profil_id=" & CLng(TreeViewProfile.SelectedNode.Tag))
        Datenbank.DSO("", True)
        Datenbank.Ds.Read()
        Quellpfad = Datenbank.Ds("quellordner")
        Zielpfad = Datenbank.Ds("zielordner")
        Datenbank.Ds.Close()
        Datenbank.DBC()

        ' The trailing arguments offer an extra option to switch the computer off after restoring,
        ' and its state is read later through ReturnZusatzoption.
        Ergebnis = Meldung.Msg("Ordner: " & Zielpfad & "##wiederherstellen nach: " & Quellpfad & "####" _
                           & "Möchten Sie wirklich alle Dateien wiederherstellen?", Meldung.Stil.Warnung, Meldung.Buttons.JaNein, Meldung.ButtonDefault.Button1, _
                           "Die Wiederherstellung überschreibt Dateien unwiderruflich", "", True, "nach der Wiederherstellung Rechner ausschalten", False)
        If Ergebnis = Meldung.Ergebnis.Ja Then
            ' A missing backup folder stops the restore. A failure to create the target folder is
            ' only reported, and the restore still goes on.
            If Not System.IO.Directory.Exists(Zielpfad) Then
                Meldung.Msg("Der Wiederherstellungsordner '" & Zielpfad & "' konnten nicht gefunden werden", Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                Exit Sub
            End If
            Try
                System.IO.Directory.CreateDirectory(Quellpfad)
            Catch ex As Exception
                Meldung.Msg("Der Zielordner '" & Quellpfad & "' kann nicht erstellt werden", Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            End Try
            Try
                ' erfolgreich starts as the shutdown option and becomes False only on cancel. So a
                ' finished run either shuts down, or shows the success message when the option was
                ' not chosen.
                erfolgreich = Meldung.ReturnZusatzoption
                Status.Show(Status.StatusAktion.Neu, 0, "analysiere " & Zielpfad & "...", "Status", False, "", "", False, 0, Nothing, False, 0, True)
                DateienQuelle = System.IO.Directory.GetFiles(Zielpfad, "*.*", System.IO.SearchOption.AllDirectories)
                Status.Show(Status.StatusAktion.Neu, DateienQuelle.Count, "Wiederherstellung", "Status", True, "Datei", "", True, 0, Nothing, False, 0, True)
                Dateiquelle = ""
                For Each Datei In DateienQuelle
                    kopieren = False
                    ' Maps each backup path onto the source tree with a case-sensitive replace.
                    ' For example, D:\Backup\a\b.txt becomes C:\Data\a\b.txt when Zielpfad is
                    ' D:\Backup and Quellpfad is C:\Data.
                    Dateiquelle = Replace(Datei, Zielpfad, Quellpfad, 1, -1, CompareMethod.Binary)
                    If System.IO.File.Exists(Dateiquelle) Then
                        ' An existing file is overwritten only when its length or its timestamp
                        ' differs from the backup copy.
                        kopieren = FileLen(Datei) <> FileLen(Dateiquelle) Or FileDateTime(Datei) <> FileDateTime(Dateiquelle)
                    Else
                        kopieren = True
                    End If
                    If kopieren Then
                        ' Existing attributes such as read-only are cleared so the overwrite can
                        ' succeed. Afterwards the backup file's attributes are copied onto the
                        ' restored file.
                        If System.IO.File.Exists(Dateiquelle) Then SetAttr(Dateiquelle, vbNormal)
                        MyIO.FileKopy(Datei, Dateiquelle)
                        SetAttr(Dateiquelle, GetAttr(Datei))
                    End If
                    ' Cancel is checked after each file, so the file in progress is always
                    ' completed first.
                    If Status.StatusAbbruch Then
                        Meldung.Msg("Wiederherstellung abgebrochen", Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                        erfolgreich = False
                        abgebrochen = True
                        Exit For
                    End If
                    Status.Show(Status.StatusAktion.Weiter, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
                Next
                Status.Show(Status.StatusAktion.Ende, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)

                If erfolgreich Then
                    ' A Shutdown.exe in Arbeitsverzeichnis takes priority and the application ends
                    ' at once. Otherwise WindowsShutdown is asked for sleep mode after 30.
                    If System.IO.File.Exists(Arbeitsverzeichnis & "Shutdown.exe") Then
                        Shell(Arbeitsverzeichnis & "Shutdown.exe energiesparen:15")
                        End
                    Else
                        WindowsShutdown.Shutdown(30, WindowsShutdown.Variante.Energiesparen, True)
                    End If
                ElseIf Not abgebrochen Then
                    Meldung.Msg("Daten erfolgreich wiederhergestellt", Meldung.Stil.Information, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
                End If
            Catch ex As Exception
                ' Any exception closes the progress display and shows its message, so no shutdown
                ' follows.
                Status.Show(Status.StatusAktion.Ende, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
                Meldung.Msg(ex.Message, Meldung.Stil.Fehler, Meldung.Buttons.OK, Meldung.ButtonDefault.Button1, "", "", False, "", False)
            End Try
        End If
        ' Also reached when the user answers No, so Ende can run here even when no progress was
        ' shown.
        Status.Show(Status.StatusAktion.Ende, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
    End Sub


    Private Sub ToolbarAlleQuellenWiederherstellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarAlleQuellenWiederherstellen.Click
        AlleQuellenWiederherstellen()
    End Sub

    Private Sub MenüFestplattenDefragmentieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüFestplattenDefragmentieren.Click
    End Sub
    Private Sub MenüVerknüpfungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüVerknüpfungen.Click
    End Sub

End Class
