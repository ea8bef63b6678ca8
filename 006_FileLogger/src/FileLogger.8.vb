' Part of the main form that fills the folder tree from the Ordner table, changes the
' synchronisation status of listed files, creates or opens the project database and reacts to keys
' and clicks in the profile tree. Database work always follows one order: [DBO] opens the
' connection, Sql gathers statement lines, [DSO] or [DSO1] read them into Ds or Ds1, [DBE]
' executes them, and [DBC] closes the connection. Status changes act only on Quelldateien rows
' whose aktualisiert column is -1. The selection is therefore written into that column first, and
' the list is then refreshed either row by row or by a full reload.
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.File
Imports System.Data.oledb
Imports Dallemex.MyConvert
Imports Dallemex.MyRuntimes
Imports Dallemex.Computer
Imports Dallemex.MyFileSystem
Imports Dallemex.Update
Imports Dallemex.Status
Imports Dallemex.Meldung
Imports Dallemex.Daten
Imports Dallemex.Debug
Imports Dallemex.Ini
Imports Database.Datenbank
Imports Datenbank
Imports Dallemex.MyStrings
Imports FileLogger.Deklarationen
Imports Dallemex.SpecialFolders
Imports Dallemex.Net
Imports System.Text
Imports System.Security
Imports Dallemex.Graphics
Imports FileLogger.Standard

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

#Region " Bereich Dateiarbeit "

#Region " Verzeichnisse einlesen "
    ''' <summary>
    ''' Rebuilds the children of Knoten two levels deep: first its direct subfolders from the Ordner
    ''' table, then under each of them their own subfolders, so each new node gets child nodes of
    ''' its own and the tree can show that it is expandable. For example, a node path C:\Daten is
    ''' looked up as parent C:\Daten\, a row with ordner Bilder\ becomes node Bilder, and its
    ''' subfolders are then sought with parent C:\Daten\Bilder\.
    ''' </summary>
    Private Sub ReadDirectory(ByVal Knoten As TreeNode)
        'Holt die Ordner in einem bestimmten Ordner, der als Knoten übergeben wurde
        'Chr(34) = "

        [DBO]("")

        ' Suppresses redrawing while the nodes are cleared and added again; the matching EndUpdate
        ' comes after both loops.
        TreeViewOrdner.BeginUpdate()
        'Zum Aktualisieren müssen alle UnterKnoten gelöscht werden
        Knoten.Nodes.Clear()

        'Neue UnterKnoten einsetzen********************************************************************************

        'Sucht die Quelldateien von Profilen und Profilgruppen
        Sql("Select *")
        Sql("FROM Ordner")
        ' Single quotes are doubled so that a path containing an apostrophe stays inside the SQL
        ' string literal. Stored parent values end in a separator, so one is appended to FullPath.
        Sql("WHERE (((Ordner.parent)='" & Microsoft.VisualBasic.Strings.Replace(Knoten.FullPath, "'", "''") & IO.Path.DirectorySeparatorChar & "'))")
        Sql("ORDER BY Ordner.ordner;")

        ' Runs the gathered query into the outer reader Ds.
        [DSO]("", True)


        Dim neuerKnoten As TreeNode

        While Ds.Read
            Dim Verzeichnis As String = CType(Ds("ordner"), String)
            ' Drops the trailing separator kept in the stored value, so each ordner value must
            ' hold at least one character or Substring throws.
            Verzeichnis = Verzeichnis.Substring(0, Verzeichnis.Length - 1)
            neuerKnoten = Knoten.Nodes.Add(Verzeichnis)

            'Sucht Unterordner1
            Sql("Select *")
            Sql("FROM Ordner")
            ' The child's own full path is parent plus ordner, and ordner already ends in a
            ' separator, so unlike the outer query nothing is appended here; apostrophes are
            ' doubled the same way.
            Sql("WHERE (((Ordner.parent)='" & Microsoft.VisualBasic.Strings.Replace(Ds("parent") & Ds("ordner"), "'", "''") & "'))")
            Sql("ORDER BY Ordner.ordner;")

            ' Fills the second reader Ds1, so this inner query can run while Ds is still being
            ' read.
            [DSO1]("", True)

            While Ds1.Read
                Verzeichnis = CType(Ds1("ordner"), String)
                Verzeichnis = Verzeichnis.Substring(0, Verzeichnis.Length - 1)
                neuerKnoten.Nodes.Add(Verzeichnis)
            End While
        End While

        TreeViewOrdner.EndUpdate()

        ' Closes the connection opened at the start, after both readers are finished.
        [DBC]()

    End Sub

    Private Sub TabProfile_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabProfile.Selected
        ' The folder list is fetched again each time this tab is selected.
        HoleOrdner()
    End Sub

    Private Sub TreeViewOrdner_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewOrdner.AfterSelect
        ' Stores the selected node's path after passing it through Backslash, then reloads the
        ' file list with the argument 1.
        AusgewählterOrdner = Backslash(e.Node.FullPath, False, False, False)
        SynchrondateienEinlesen(1)
    End Sub

    ''' <summary>
    ''' Context-menu and main-menu items come in pairs that pass the same status code; these
    ''' single-item versions pass False, so only the rows selected in ListView are changed.
    ''' </summary>
    Private Sub CMenüAlsQuelleÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüAlsQuelleÜbernehmen.Click
        SetzeSynchronstatus(1, False)
    End Sub
    Private Sub MenüAlsQuelleÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAlsQuelleÜbernehmen.Click
        SetzeSynchronstatus(1, False)
    End Sub
    Private Sub CMenüAlsZielÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüAlsZielÜbernehmen.Click
        SetzeSynchronstatus(2, False)
    End Sub
    Private Sub MenüAlsZielÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAlsZielÜbernehmen.Click
        SetzeSynchronstatus(2, False)
    End Sub
    Private Sub CMenüQuelleLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüQuelleLöschen.Click
        SetzeSynchronstatus(3, False)
    End Sub
    Private Sub MenüQuelleLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüQuelleLöschen.Click
        SetzeSynchronstatus(3, False)
    End Sub
    Private Sub CMenüZielLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüZielLöschen.Click
        SetzeSynchronstatus(4, False)
    End Sub
    Private Sub MenüZielLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüZielLöschen.Click
        SetzeSynchronstatus(4, False)
    End Sub
    Private Sub CMenüIgnorieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüIgnorieren.Click
        SetzeSynchronstatus(5, False)
    End Sub
    Private Sub MenüIgnorieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüIgnorieren.Click
        SetzeSynchronstatus(5, False)
    End Sub
    Private Sub CMenüWieEmpfohlen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüWieEmpfohlen.Click
        SetzeSynchronstatus(6, False)
    End Sub
    Private Sub MenüWieEmpfohlen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüWieEmpfohlen.Click
        SetzeSynchronstatus(6, False)
    End Sub
    ''' <summary>
    ''' The Alle items pass True, which flags every row in Quelldateien instead of the selection and
    ''' ends with a full reload of the list.
    ''' </summary>
    Private Sub MenüAlleQuellenWiederherstellen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenüAlleQuellenWiederherstellen.Click
        SetzeSynchronstatus(1, True)
    End Sub
    Private Sub AlleZieleWiederherstellenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAlleZieleWiederherstellen.Click
        SetzeSynchronstatus(2, True)
    End Sub
    Private Sub IgnorierenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAlleIgnorien.Click
        SetzeSynchronstatus(5, True)
    End Sub
    Private Sub WieEmpfohlenToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAlleWieEmpfohlen.Click
        SetzeSynchronstatus(6, True)
    End Sub

    ''' <summary>
    ''' Sets synchronstatus_aktuell of the chosen files according to StatusNeu and then shows the
    ''' result in the list. The rows to change are flagged with aktualisiert = -1, either all rows
    ''' or exactly the selected ListView rows, and each UPDATE in the Select Case is restricted to
    ''' that flag. The codes written depend on synchronstatus_original, so the same command can give
    ''' different results for different rows.
    ''' </summary>
    Sub SetzeSynchronstatus(ByVal StatusNeu As Integer, Optional ByVal AlleDateien As Boolean = False)
        '1	Quelle übernehmen
        '2	Ziel übernehmen
        '3	Quelle löschen
        '4	Ziel löschen
        '5	Ignorieren
        '6	Wieder empfohlen

        Dim DateiID As String
        ' Collects one quoted datei_id per line for the CSV file that feeds the import.
        Dim DateiIDsql As New StringBuilder

        [DBO]("")

        'Gesamte Tabelle auf 0 setzen
        If AlleDateien = True Then
            ' Flags every row that is not flagged yet, so the whole table becomes the target.
            [Sql]("UPDATE Quelldateien SET Quelldateien.aktualisiert = -1 WHERE (((Quelldateien.aktualisiert)=0));")
            'Sie wird nur für die Spalte aktualisiert in der ListView gebraucht, nach einem Neueinlesen muss sie deshalb auf alle Zeilen zutreffen
            [DBE]("", True, True)
        Else

            ' Clears flags left from an earlier call, so only the current selection is affected.
            [Sql]("UPDATE Quelldateien SET Quelldateien.aktualisiert = 0 WHERE (((Quelldateien.aktualisiert)=-1));")
            [DBE]("", True, True)

            'Markiert alle Dateien, die geändert wurden
            If ListView.SelectedItems.Count = 0 Then
                [DBC]()
                Exit Sub
            End If

            ' Writes the selected IDs to dateien.csv in the Temp folder under AppData, headed by
            ' datei_id, which the import below reads as a text table. Two selected rows tagged 12
            ' and 40 give the lines "datei_id", "12" and "40".
            FileOpen(1, AppData & "Temp\dateien.csv", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
            PrintLine(1, Chr(34) & "datei_id" & Chr(34))
            For i = 0 To ListView.SelectedItems.Count - 1
                DateiID = CStr(ListView.Items.Item(ListView.SelectedIndicies.Item(i)).Tag)
                ' CStr of a Tag that is Nothing gives Nothing, so rows without a Tag are left out
                ' of the file.
                If Not IsNothing(DateiID) Then
                    DateiIDsql.Append(Chr(34) & ListView.Items.Item(ListView.SelectedIndicies.Item(i)).Tag & Chr(34) & ControlChars.NewLine)
                End If
            Next
            PrintLine(1, DateiIDsql.ToString)

            ' FileClose without arguments closes every file opened with FileOpen, so the CSV is
            ' complete before the import reads it.
            FileClose()

            Doevent(0)

            DropTable("tmp")
            ' SELECT INTO creates tmp with a single numeric datei_id column; the one row it
            ' inserts is deleted next, leaving an empty table with the right column type for the
            ' import.
            [Sql]("SELECT 0 AS datei_id INTO tmp;")
            [DBE]("", True, True)
            'Veraltete Id Felder leeren
            [Sql]("delete * from tmp;")
            [DBE]("", True, True)

            ' The Jet text driver takes the column definitions of a CSV from schema.ini, which is
            ' written here from the SchemaDateiID resource before the import.
            WriteRessource(My.Resources.SchemaDateiID, "schema.ini")

            'Importiert die Csv-Datei in eine Tabelle
            [Sql]("INSERT INTO [tmp] SELECT * FROM [Text;DATABASE=" & AppData & "Temp].[dateien.csv]")
            [DBE]("", True, True)
            'Markiert alle Datensätze, die in der Tabelle "tmp" stehen
            [Sql]("UPDATE Quelldateien INNER JOIN tmp ON Quelldateien.datei_id = tmp.datei_id SET Quelldateien.aktualisiert = -1;")
            [DBE]("", True, True)
            DropTable("tmp")
        End If


        '1	Quelle übernehmen
        '2	Ziel übernehmen
        '3	Quelle löschen
        '4	Ziel löschen
        '5	Ignorieren
        '6	Wieder empfohlen
        '7	Quelle entfernt
        '8	Ziel entfernt
        '9	Ignoriert

        Select Case StatusNeu
            ' Rows with original codes 3 to 7 get 4, and rows with original 2 get 2. The first
            ' UPDATE runs here and the second through the [DBE] after the Select. Rows with
            ' original 1, 8 or 9 keep their current code; for example, a flagged row with original
            ' 5 ends with aktuell 4.
            Case 1  'als Quelle übernehmen
                [Sql]("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 4)
                [Sql]("WHERE aktualisiert=-1 AND")
                [Sql]("(")
                [Sql]("synchronstatus_original=" & 3)
                [Sql]("or synchronstatus_original=" & 4)
                [Sql]("or synchronstatus_original=" & 5)
                [Sql]("or synchronstatus_original=" & 6)
                [Sql]("or synchronstatus_original=" & 7)
                [Sql](")")
                [DBE]("", True, True)

                [Sql]("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 2)
                [Sql]("WHERE aktualisiert=-1 AND")
                [Sql]("(")
                [Sql]("synchronstatus_original=" & 2)
                [Sql](")")

            ' Mirror of case 1: originals 3 to 6 and 8 get 3, original 1 gets 1, and rows with
            ' original 2, 7 or 9 are left as they are.
            Case 2  'als Ziel übernehmen
                [Sql]("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 3)
                [Sql]("WHERE aktualisiert=-1 AND")
                [Sql]("(")
                [Sql]("synchronstatus_original=" & 3)
                [Sql]("or synchronstatus_original=" & 4)
                [Sql]("or synchronstatus_original=" & 5)
                [Sql]("or synchronstatus_original=" & 6)
                [Sql]("or synchronstatus_original=" & 8)
                [Sql](")")
                [DBE]("", True, True)

                [Sql]("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 1)
                [Sql]("WHERE aktualisiert=-1 AND")
                [Sql]("(")
                [Sql]("synchronstatus_original=" & 1)
                [Sql](")")
            ' From here on each case builds a single UPDATE, executed by the [DBE] after the
            ' Select. This one gives 8 to originals 1, 3 to 6 and 8.
            Case 3  'Quelle löschen
                [Sql]("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 8)
                [Sql]("WHERE aktualisiert=-1 AND")
                [Sql]("(")
                [Sql]("synchronstatus_original=" & 1)
                [Sql]("or synchronstatus_original=" & 3)
                [Sql]("or synchronstatus_original=" & 4)
                [Sql]("or synchronstatus_original=" & 5)
                [Sql]("or synchronstatus_original=" & 6)
                [Sql]("or synchronstatus_original=" & 8)
                [Sql](")")
            Case 4  'Ziel löschen
                [Sql]("UPDATE Quelldateien SET Quelldateien.synchronstatus_aktuell = " & 7)
                [Sql]("WHERE aktualisiert=-1 AND")
                [Sql]("(")
                [Sql]("synchronstatus_original=" & 2)
                [Sql]("or synchronstatus_original=" & 3)
                [Sql]("or synchronstatus_original=" & 4)
                [Sql]("or synchronstatus_original=" & 5)
                [Sql]("or synchronstatus_original=" & 6)
                [Sql]("or synchronstatus_original=" & 7)
                [Sql](")")
            ' Puts back the original code of each flagged row, whatever that code is.
            Case 6  'Wieder empfehlen
                [Sql]("UPDATE Quelldateien SET synchronstatus_aktuell = synchronstatus_original")
                [Sql]("WHERE aktualisiert=-1")
            Case 5  'Ignorieren
                ' Sets 9 on every flagged row, with no condition on the original code.
                [Sql]("UPDATE Quelldateien SET synchronstatus_aktuell = " & 9)
                [Sql]("WHERE aktualisiert=-1")

        End Select
        [DBE]("", True, True)

        ' A full reload is used when all rows were changed or more than 500 were selected.
        ' Otherwise each selected row is read back and only its cells are updated.
        If AlleDateien = True Or ListView.SelectedItems.Count > 500 Then
            'Alle Quelldateien einlesen
            Dim PID As Long

            Try
                ' The profile id comes from the Tag of the selected profile node. With no selected
                ' node, or a Tag that does not convert, the exception is caught and 1 is used.
                PID = CLng(TreeViewProfile.SelectedNode.Tag)
            Catch ex As Exception
                PID = 1
            End Try
            SynchrondateienEinlesen(PID)

        Else


            'Den Synchronstatus der einzelnen Dateien aktualisieren
            If ListView.SelectedItems.Count > 100 Then
                ' The progress display appears only for more than 100 selected rows and is
                ' advanced once per row inside the loop.
                Dallemex.Status.Show(StatusAktion.Start, ListView.SelectedItems.Count, "Synchronstatus wird angepasst", "Status", False, "", "", False, 0, Nothing, False, 0, True)
            End If

            For i = 0 To ListView.SelectedItems.Count - 1
                DateiID = CStr(ListView.Items.Item(ListView.SelectedIndicies.Item(i)).Tag)
                If Not IsNothing(DateiID) Then

                    ' Reads back the stored codes of this one row by its datei_id, so the list
                    ' shows what the UPDATEs actually wrote.
                    Sql(" select * from quelldateien where datei_id = " & ListView.Items.Item(ListView.SelectedIndicies.Item(i)).Tag)
                    [DSO]("", True)

                    Ds.Read()

                    ' Column 2 shows the current code both as image index and as text, and column
                    ' 5 gets the action text built from the original and current codes.
                    ListView.Items.Item(ListView.SelectedIndicies.Item(i)).SubItems(2).ImageIndex = CInt(Ds("synchronstatus_aktuell"))
                    ListView.Items.Item(ListView.SelectedIndicies.Item(i)).SubItems(2).Text = CStr(Ds("synchronstatus_aktuell"))

                    ListView.Items.Item(ListView.SelectedIndicies.Item(i)).SubItems(5).Text = GetAktionText(CInt(Ds("synchronstatus_original")), CInt(Ds("synchronstatus_aktuell")))

                End If

                If ListView.SelectedItems.Count > 100 Then
                    Dallemex.Status.Show(StatusAktion.Weiter, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
                End If
            Next
        End If
        [DBC]()
        ' Ends the status display in every path that gets this far, whether or not it was started.
        Dallemex.Status.Show(StatusAktion.Beenden, 100, "", "Status", False, "", "", False, 0, Nothing, False, 0, True)
    End Sub


    ''' <summary>
    ''' After any column change the widths are forced back: column 2 to 38 and column 3 to 0, so
    ''' column 3 stays hidden. On Error Resume Next lets the handler pass silently if these columns
    ''' are absent.
    ''' </summary>
    Private Sub ListView_ColumnChangedEvent(ByVal source As Object, ByVal e As GlacialComponents.Controls.ChangedEventArgs) Handles ListView.ColumnChangedEvent
        On Error Resume Next

        With ListView
            .Columns(2).Width = 38
            .Columns(3).Width = 0
        End With

    End Sub


#End Region


#Region " Datenbanken "

    Private Sub MenüNeueProjektdatenbank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüNeueProjektdatenbank.Click
        NeueProjektdatenbank()
    End Sub
    Private Sub CMenüNeueProjektdatenbank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüNeueProjektdatenbank.Click
        NeueProjektdatenbank()

    End Sub
    ''' <summary>
    ''' Asks for a file name, creates a project database there and loads its settings. The chosen
    ''' folder is remembered in the ini under NeuInitialDirectory for the next call.
    ''' </summary>
    Sub NeueProjektdatenbank()

        Dim File As String = ""

        With SaveFileDialog
            .InitialDirectory = IniLese(Text, "NeuInitialDirectory", AppData & "profile", ProgrammIni)

            ' File is still empty at this point, so the dialog always proposes "neues Projekt".
            If File <> "" Then
                .FileName = GetFileName(File)
            Else
                .FileName = "neues Projekt"
            End If
            .Title = "Name der neuen Projektdatenbank"

            If .ShowDialog = DialogResult.OK Then

                GeheZuArbeitsverzeichnis("")

                IniSchreibe(Text, "NeuInitialDirectory", GetDirectoryName(.FileName), ProgrammIni)


                'Neue Datenbank anlegen
                'Musste noch "-2" heißen, als ich Excel-dateien eingelesen habe. Das will ich aber nicht mehr
                File = Trim(.FileName)
                ' The extension is compared in lower case, so Projekt.MDB is kept as it is while
                ' Projekt becomes Projekt.mdb.
                If GetExtension(LCase(File)) <> ".mdb" Then
                    File = File & ".mdb"
                End If

                DatenbankNeuanlage(File, False)

                HoleGrundeinstellungen()
            End If

            ' Runs whether or not the dialog was confirmed.
            GeheZuArbeitsverzeichnis("")        'DatenbankNeuanlage muss noch ins Programmierverzeichnis wechseln
        End With
    End Sub

    Private Sub MenüProjektWechseln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüProjektWechseln.Click
        Datenbanköffnen()
    End Sub

    ''' <summary>
    ''' Repeats the open dialog until the user either picks a file that CheckDatenbank accepts or
    ''' cancels. An accepted file is stored as Projektdatenbank in the Standard section of the ini
    ''' and its settings are loaded. A rejected file shows a message, and the dialog opens again.
    ''' </summary>
    Sub Datenbanköffnen()
        Dim File As String = ""
        While True
            With OpenFileDialog
                .InitialDirectory = IniLese(Text, "OpenInitialDirectory", AppData & "profile", ProgrammIni)

                .Title = "Datenbank auswählen"

                .Filter = "Datenbank|*.mdb"

                .FileName = "*.mdb"

                If .ShowDialog = DialogResult.OK Then

                    GeheZuArbeitsverzeichnis("")

                    IniSchreibe(Text, "OpenInitialDirectory", GetDirectoryName(.FileName), ProgrammIni)


                    'Neue Datenbank anlegen
                    'Musste noch "-2" heißen, als ich Excel-dateien eingelesen habe. Das will ich aber nicht mehr
                    File = Trim(.FileName)

                    If CheckDatenbank(File) Then
                        IniSchreibe("Standard", "Projektdatenbank", File, ProgrammIni)
                        HoleGrundeinstellungen()
                        Exit While
                    Else
                        Msg("Bei der ausgewählten Datei """ & GetFileName(File) & """ handelt es sich nicht um eine FileLogger-Projektdatenbank.", Stil.Information, Buttons.OK, ButtonDefault.Button1, "", "", False, "", False)
                    End If
                Else
                    Exit While
                End If
            End With
        End While
        GeheZuArbeitsverzeichnis("")        'DatenbankNeuanlage muss noch ins Programmierverzeichnis wechseln
        ' Runs after a cancel as well as after a successful choice.
        LetzteDatenbankMerken()
    End Sub

#End Region

#Region " Treefenster "

    Private Sub TreeViewProfile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeViewProfile.KeyDown
        ' Without a selected node the profile menu view is updated and the key is not handled
        ' further.
        If IsNothing(TreeViewProfile.SelectedNode) Then
            AnsichtMenüProfile()
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.F2
                ' F2 switches on label editing and starts editing the selected node.
                TreeViewProfile.LabelEdit = True
                TreeViewProfile.SelectedNode.BeginEdit()
            Case Else
        End Select

    End Sub
    Private Sub TreeViewProfile_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeViewProfile.KeyUp
        Select Case e.KeyCode
            ' Delete is acted on when the key is released, not when it is pressed.
            Case Keys.Delete
                ProfilLöschen()
            Case Else
        End Select
    End Sub
    Private Sub TreeViewProfile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewProfile.MouseDown
        ' Selects the node under the pointer for any mouse button, so a right click acts on that
        ' node. A click on empty space sets the selection to Nothing, because GetNodeAt returns
        ' Nothing there.
        TreeViewProfile.SelectedNode = TreeViewProfile.GetNodeAt(e.X, e.Y)
    End Sub

#End Region

#End Region

End Class
