' Drives a file comparison and synchronisation run from the main form. StartAbgleich opens a fresh
' timestamped log, clears the views and lets the StatusLesen dialog read the sources.
' Synchronstart then counts the profiles, asks before touching files in system-folder profiles,
' runs the copy dialog FCopy, marks finished files and can shut the machine down after an
' automatic start. Both paths end by showing profile 1 through SynchrondateienEinlesen, which the
' tab handler also calls with the selected or dummy profile. MeinLogfile, Abbruch and the database
' connection opened by DBO are shared across these steps.
Imports GlacialComponents.Controls
Imports System.IO
Imports FileLoggerRuntime.Logfile
Imports Database.Datenbank
Imports Dallemex
Imports Dallemex.Meldung
Imports Dallemex.Ini
Imports Dallemex.WindowsShutdown

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

#Region "Methoden"

    Public Sub StartAbgleich()
        ' Each compare gets its own log named yyyyMMdd_HHmmss from the start time, so two compares
        ' started in the same second would write to one file.
        MeinLogfile = AppData & "Logfiles\" & Format(Now, "yyyyMMdd_HHmmss") & ".log"
        AlleDateilisteLeeren()
        TreeViewOrdner.Nodes.Clear()
        TabProfile.SelectedIndex = 0
        ' The header is written and the list refilled only when the dialog returns OK and the run
        ' was not started automatically; otherwise the views stay empty.
        If StatusLesen.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not cmdAutoStart Then
            ' Dann kann die Synchronisation beginnen
            Schreibe(MeinLogfile, "########################################################################################", True, False, False, False)
            Schreibe(MeinLogfile, "", False, True, False, False)

            ' Profile 1 is shown after reading, the same default the tab handler falls back to.
            SynchrondateienEinlesen(1)
        End If
        ' A new dialog for the next compare: Mono raises Shown, which starts the reading, only once per form.
        StatusLesen.Dispose()
    End Sub

    Public Sub Synchronstart()
        Dim Meldungstext As String = ""

        ' A log already opened by StartAbgleich is kept, so compare and sync entries land in one
        ' file; only a run without a prior compare gets a new name.
        If MeinLogfile = "" Then
            MeinLogfile = AppData & "Logfiles\" & Format(Now, "yyyyMMdd_HHmmss") & ".log"
        End If

        Abbruch = False

        ' Zu Synchronisierende Dateien in Liste übertragen
        DBO("")

        ' One row per distinct profil_id in Quelldateien, so ProfilZähler ends as the number of
        ' profiles that have source files, or 0 for an empty table.
        Sql("SELECT Quelldateien.profil_id FROM Quelldateien GROUP BY Quelldateien.profil_id;")
        DSO("", True)
        ProfilZähler = 0
        Do While Ds.Read
            ProfilZähler += 1
        Loop
        'Zähle Ordner die auf Löschen gesetzt sind und gelöscht werden sollen
        Sql("SELECT Count(*) AS anzahl")
        Sql("FROM (PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id) INNER JOIN Quelldateien ON Profile.profil_id = Quelldateien.profil_id")
        ' The three Sql calls form one count of files in profiles with QuelleIstSystemordner 2
        ' whose current status is 8, the status the warning text calls "Ziel wurde gelöscht".
        Sql("WHERE Profile.QuelleIstSystemordner=" & 2 & " AND Quelldateien.synchronstatus_aktuell=" & 8)
        DSO("", True)
        Ds.Read()
        If Ds.Item("anzahl") > 0 Then
            ' Exactly one match picks the singular wording; two or more pick the plural.
            If Ds.Item("anzahl") = 1 Then
                Meldungstext = "Mindestens eine Datei hat den Status ""Ziel wurde gelöscht"". Eine Synchronisation würde eine Datei in einem Windows-Systemordner löschen.##"
            Else
                Meldungstext = "Mehrere Dateien haben den Status ""Ziel wurde gelöscht"". Eine Synchronisation würde Dateien in einem Windows-Systemordner löschen.##"
            End If
            Meldungstext = Meldungstext & "Sind Sie sicher, dass diese Dateien synchronisiert werden sollen?"
            ' Ja keeps the status so the files are synced, Nein parks them, and Abbrechen leaves
            ' before FCopy is shown.
            Select Case Msg(Meldungstext, Meldung.Stil.Frage, Buttons.JaNeinAbbrechen, ButtonDefault.Nein, "Achtung - Synchronisation hat Einfluss auf das System", "", False, "", False)
                Case Ergebnis.Nein
                    ' Setting status 9 on the matched rows is what the following message describes
                    ' as ignoring them during the synchronisation.
                    Sql("UPDATE (Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id) INNER JOIN Quelldateien ON Profile.profil_id = Quelldateien.profil_id " & _
                                 "SET Quelldateien.synchronstatus_aktuell = " & 9)
                    Sql("WHERE (((Profile.QuelleIstSystemordner)=" & 2 & ") AND ((Quelldateien.synchronstatus_aktuell)=" & 8 & " ));")
                    DBE("", True, True)
                    Msg("Die entsprechenden Dateien werden bei der Synchronisation ignoriert.", Meldung.Stil.Information, Buttons.OK, ButtonDefault.Ja, "", "", False, "", False)
                Case Ergebnis.Abbrechen
                    Exit Sub
            End Select
        End If
        'Zähle Ordner die auf Ändern gesetzt sind und geändert werden sollen
        Sql("SELECT Count(*) AS anzahl")
        Sql("FROM (PofilePool INNER JOIN Profile ON PofilePool.profil_id = Profile.profil_id) INNER JOIN Quelldateien ON Profile.profil_id = Quelldateien.profil_id")
        ' The same check for status 4, the state the text calls "Ziel wurde geändert", so deleting
        ' and overwriting are confirmed separately.
        Sql("WHERE Profile.QuelleIstSystemordner=" & 2 & " AND Quelldateien.synchronstatus_aktuell=" & 4)
        DSO("", True)
        Ds.Read()
        If Ds.Item("anzahl") > 0 Then
            If Ds.Item("anzahl") = 1 Then
                Meldungstext = "Mindestens eine Datei hat den Status ""Ziel wurde geändert"". Eine Synchronisation würde eine Datei in einem Windows-Systemordner überschreiben.##"
            Else
                Meldungstext = "Mehrere Dateien haben den Status ""Ziel wurde geändert"". Eine Synchronisation würde Dateien in einem Windows-Systemordner überschreiben.##"
            End If
            Meldungstext = Meldungstext & "Sind Sie sicher, dass diese Synchronisation ausgeführt werden soll?"
            Select Case Msg(Meldungstext, Meldung.Stil.Frage, Buttons.JaNeinAbbrechen, ButtonDefault.Nein, "Achtung - Synchronisation hat Einfluss auf das System", "", False, "", False)
                Case Ergebnis.Nein
                    Sql("UPDATE (Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id) INNER JOIN Quelldateien ON Profile.profil_id = Quelldateien.profil_id " & _
                                 "SET Quelldateien.synchronstatus_aktuell = " & 9)
                    Sql("WHERE (((Profile.QuelleIstSystemordner)=" & 2 & ") AND ((Quelldateien.synchronstatus_aktuell)=" & 4 & " ));")
                    DBE("", True, True)
                    Msg("Die entsprechenden Dateien werden bei der Synchronisation ignoriert.", Meldung.Stil.Information, Buttons.OK, ButtonDefault.Ja, "", "", False, "", False)
                Case Ergebnis.Abbrechen
                    Exit Sub
            End Select
        End If


        ' Verbindung zur Datenbank schließen
        DBC()

        ' The connection is closed before FCopy is shown and reopened only for
        ' MarkiereSynchronisierteDateien.
        If Not Abbruch Then
            ' Synchronisationsfenster anzeigen
            FCopy.ShowDialog()
            FCopy.Dispose()
            DBO("")
            MarkiereSynchronisierteDateien()
            DBC()

            ' Falls die Synchronisation aufgrund eines Autostarts ausgelöst wurde,
            ' den Computer runterfahren
            If cmdAutoStart AndAlso cmdShutdown > 0 Then
                Schreibe(MeinLogfile, "Windows wird heruntergefahren", True, True, False, False)

                ' Logfilename speichern
                IniSchreibe("Standard", "LetztesLogfile", MeinLogfile, ProgrammIni)

                ' Wird Shutdown.Exe ausgeführt (in Visual Basic gemacht) oder
                ' das FL-Programm selbst genommen (hier in VB.NET geschrieben)?
                If File.Exists(Arbeitsverzeichnis & "Shutdown.exe") Then
                    ' If Shutdown.exe sits in the working directory it takes over with the
                    ' argument energiesparen:15, and End stops this process at once, so the code
                    ' below runs only without that file.
                    Shell(Arbeitsverzeichnis & "Shutdown.exe energiesparen:15", AppWinStyle.MinimizedFocus)
                    End
                End If

                ' FileLogger herunterfahren und in der registry eintragen, dass er nach
                ' dem anschalten automatisch startet und die synchoerisation direkt los geht
                Shutdown(cmdShutdown, Variante.Ausschalten, True)

                ' When Shutdown returns, the form is shown again and the autostart setting is
                ' reset.
                Me.Show()
                SetzeAutostartZurück()
            End If

            ' The list is refreshed from profile 1 so the statuses changed by the copy become
            ' visible.
            SynchrondateienEinlesen(1)
        Else
            ' Leaves Abbruch False for the next run.
            Abbruch = False
        End If
    End Sub

#End Region

#Region "Ereignisse"

    Private Sub TabView_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabView.Selecting
        ' Aktuelles Tab zu Parent dieser BugListBox machen.
        ' Dadurch ist sichergestellt, dass sich pro Tab nur eine Instanz befindet
        Me.ListView.Parent = e.TabPage

        Dim ProfilID As Long
        Try
            ' A missing selection or a tag that cannot convert to Long lands in the Catch and
            ' falls back to profile 1.
            ProfilID = CType(Me.TreeViewProfile.SelectedNode.Tag, Long)
        Catch ex As Exception
            ProfilID = 1
        End Try

        ' A non-empty Dummyprofil overrides the tree selection; it must hold a number, since this
        ' CType sits outside the Try.
        If Dummyprofil <> "" Then
            ProfilID = CType(Dummyprofil, Long)
        End If

        ' Anzeigen
        SynchrondateienEinlesen(ProfilID)
    End Sub

#End Region


#Region "Menüs"

    ''' <summary>
    ''' Deletion is delegated wholly to ProfilLöschen.
    ''' </summary>
    Private Sub MenüLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüLöschen.Click
        ProfilLöschen()
    End Sub

#End Region

End Class
