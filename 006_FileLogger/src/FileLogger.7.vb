' Fills a list view with the files from Quelldateien that are not yet synchronized, and builds a
' folder tree from their source folders. It also sets the tab captions to the count in each change
' category. Choosing a profile stores it as the last profile, refreshes the profile menu and
' reloads the list for that profile. AusgewählterOrdner is shared state: HoleOrdner sets it to
' empty, and SynchrondateienEinlesen filters by that folder instead of by profile when it is not
' empty. Database work follows a fixed order. DBO opens the connection, and one statement may be
' built over several Sql calls. DBE then executes it, or DSO/DSO1 opens it as reader Ds/Ds1, and
' DBC closes the connection.
Imports Database
Imports Dallemex.MyStrings

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

#Region "Allgemein"


    ''' <summary>
    ''' Marks rows as visible by setting the anzeigen flag, selects them with the current tab's
    ''' filter and lists them below a header row for each target folder. It then counts all visible
    ''' pending rows by category. With the default profil_id 1 and no selected folder, every pending
    ''' row is shown.
    ''' </summary>
    Public Sub SynchrondateienEinlesen(Optional ByVal profil_id As Long = 1)
        Try
            Dim AnzeigePfad As String = ""
            Dim Sql As String = ""
            Dim ListviewItem As New GlacialComponents.Controls.GLItem
            Dim ListviewSubItem As New GlacialComponents.Controls.GLSubItem
            ' These counters start at 0 and only grow in the group loop at the end, so a category
            ' with no rows stays 0.
            Dim Zähler As Long
            Dim Anzahl As Long
            Dim neuAnzahl As Long
            Dim gelöschtAnzahl As Long
            Dim geändertAnzahl As Long
            Dim beidseitigAnzahl As Long

            ' Tab index to the synchronstatus_original filter: 0 takes any value above 0, 1 takes
            ' 3/4, 2 takes 1/2, 3 takes 7/8 and 4 takes 5/6. This matches the captions set below:
            ' Geänderte, Neue, Gelöschte and Beidseitig.
            Select Case TabView.SelectedIndex
                Case 0
                    Sql = "(synchronstatus_original > " & 0 & ")"
                Case 1
                    Sql = "(synchronstatus_original = " & 3 & " or synchronstatus_original = " & 4 & " )"
                Case 2
                    Sql = "(synchronstatus_original = " & 1 & " or synchronstatus_original = " & 2 & " )"
                Case 3
                    Sql = "(synchronstatus_original = " & 7 & " or synchronstatus_original = " & 8 & " )"
                Case 4
                    Sql = "(synchronstatus_original = " & 5 & " or synchronstatus_original = " & 6 & " )"
            End Select

            'Anzeigeflag setzen
            Datenbank.DBO("")
            ' A selected folder takes priority over the profile. Only rows whose quelldatei_ordner
            ' starts with that folder get anzeigen=-1.
            If AusgewählterOrdner <> "" Then
                'Flags rücksetzen
                Datenbank.Sql("update quelldateien set anzeigen=0 where anzeigen =-1 and synchronstatus_original>0 and synchronisiert = 0")
                Datenbank.DBE("", True, True)

                'neue Flags setzen
                Datenbank.Sql("update quelldateien set anzeigen=-1 where quelldatei_ordner like '" & Replace(AusgewählterOrdner, "'", "''") & "%' and synchronstatus_original>0 and synchronisiert = 0")
                Datenbank.DBE("", True, True)
            Else
                If profil_id = 1 Then
                    'Flags rücksetzen
                    Datenbank.Sql("update quelldateien set anzeigen=-1 where anzeigen =0 and synchronstatus_original>0 and synchronisiert = 0")
                    Datenbank.DBE("", True, True)
                Else

                    'Flags rücksetzen
                    Datenbank.Sql("update quelldateien set anzeigen=0 where anzeigen =-1 and synchronstatus_original>0 and synchronisiert = 0")
                    Datenbank.DBE("", True, True)

                    'Profilpfad ermitteln
                    Datenbank.Sql("select * from profile where profil_id=" & profil_id)
                    Datenbank.DSO("", True)
                    Datenbank.Ds.Read()
                    ' The path of the chosen profile. It is compared below against all profiles,
                    ' so profiles that share this path prefix are included.
                    Dim Profilpfad As String = Datenbank.Ds("profil_path")

                    'Anzahl der Ursprungsdateien ermitteln
                    Datenbank.Sql("select count(*) as anzahl from Profile INNER JOIN Quelldateien ON Profile.profil_id = Quelldateien.profil_id")
                    ' Matches a profile_path equal to Profilpfad, or one that continues with a
                    ' dot. For example "C:\Daten" matches "C:\Daten" and "C:\Daten.2", but not
                    ' "C:\Daten2".
                    Datenbank.Sql("WHERE (profil_path='" & Replace(Profilpfad, "'", "''") & "' OR profil_path Like '" & Replace(Profilpfad, "'", "''") & ".%') and synchronstatus_original>0 and synchronisiert = 0;")
                    Datenbank.DSO("", True)
                    Datenbank.Ds.Read()


                    ' When no files belong to the profile, the list is cleared and the method
                    ' returns at once. The tab captions and the toolbar state stay as they were.
                    If Datenbank.Ds("anzahl") = 0 Then
                        Datenbank.DBC()
                        AlleDateilisteLeeren()
                        Exit Sub
                    End If

                    'neue Flags setzen
                    Datenbank.Sql("UPDATE Profile INNER JOIN Quelldateien ON Profile.profil_id = Quelldateien.profil_id SET Quelldateien.anzeigen = -1")
                    ' The join lets the anzeigen flag in Quelldateien be set through the path held
                    ' in Profile.
                    Datenbank.Sql("WHERE (profil_path='" & Replace(Profilpfad, "'", "''") & "' OR profil_path Like '" & Replace(Profilpfad, "'", "''") & ".%') and synchronstatus_original>0 and synchronisiert = 0")
                    Datenbank.DBE("", True, True)

                End If
            End If

            'Anzahl der einzulesenden Differenzdateien ermitteln
            Datenbank.Sql("select count(*) as anzahl from Quelldateien  where " & Sql & " and anzeigen =-1 and synchronisiert = 0")
            Datenbank.DSO("", True)
            Datenbank.Ds.Read()
            Anzahl = Datenbank.Ds("anzahl")

            'Liste leeren
            AlleDateilisteLeeren()

            If Anzahl <> 0 Then
                'Alle sichtbaren Dateien den Backuppfaden ermitteln
                Datenbank.Sql("select * from Quelldateien  where " & Sql & " and anzeigen = -1  and synchronisiert = 0 order by synchronstatus_original, zieldatei_ordner, quelldatei_ordner, quelldatei_name")
                Datenbank.DSO("", True)

                'gefundene Ordner und Dateien eintragen
                If Anzahl > 100 Then
                    ProgressBar.Maximum = Anzahl
                    ProgressBar.Value = 0
                    ProgressBar.Visible = True
                    Doevent(0)
                End If
                AnzeigePfad = ""
                Dim aktueller_Backup_Pfad As String = ""
                Do While Datenbank.Ds.Read
                    ' If reading zieldatei_ordner throws (for example on a null value), "./" is
                    ' used as the group key.
                    aktueller_Backup_Pfad = "./"
                    Try
                        aktueller_Backup_Pfad = Datenbank.Ds("zieldatei_ordner")
                    Catch ex As Exception
                    End Try
                    ' A header row is added whenever the target folder differs from the previous
                    ' row's. Because status sorts first, the same folder can get several headers.
                    ' For example, (1,"D:\A"), (1,"D:\B"), (2,"D:\A") gives three headers.
                    If AnzeigePfad <> aktueller_Backup_Pfad Then
                        'neuer Ordner
                        ListviewItem = New GlacialComponents.Controls.GLItem
                        ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                        ' The header shows source and target folder in its first cell. The loop
                        ' adds empty PowderBlue cells for the other columns so the whole row is
                        ' colored.
                        ListviewSubItem.Text &= "Quelle: " & Datenbank.Ds("quelldatei_ordner") & vbNewLine & "Ziel: " & aktueller_Backup_Pfad
                        ListviewSubItem.BackColor = Color.PowderBlue
                        ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})
                        For Zähler = 1 To ListView.Columns.Count - 1
                            ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                            ListviewSubItem.BackColor = Color.PowderBlue
                            ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})
                        Next
                        ListView.Items.AddRange(New GlacialComponents.Controls.GLItem() {ListviewItem})
                    End If
                    AnzeigePfad = aktueller_Backup_Pfad

                    'neue Datei
                    ListviewItem = New GlacialComponents.Controls.GLItem
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ' The datei_id in Tag links the list row back to its Quelldateien record.
                    ' Header rows get no Tag.
                    ListviewItem.Tag = Datenbank.Ds("datei_id")

                    'Name
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ListviewSubItem.Text = Datenbank.Ds("quelldatei_name")
                    ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})

                    'Datum
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ' Date and size share one cell on two lines. "#,##0" turns 1234567 into
                    ' "1,234,567", using the current culture's separator. If the length cannot be
                    ' formatted, only the date remains.
                    ListviewSubItem.Text = Datenbank.Ds("quelldatei_datum") & vbNewLine
                    Try
                        ListviewSubItem.Text &= Format(Datenbank.Ds("quelldatei_länge"), "#,##0") & " Bytes"
                    Catch ex As Exception
                    End Try

                    ' Source column color. Left-side statuses are red and right-side ones black,
                    ' both deleted statuses are red and Aufgehoben is blue. The target column
                    ' below uses the opposite color for the left/right pairs.
                    Select Case Datenbank.Ds("synchronstatus_original")
                        Case Deklarationen.Synchronstatus.NeuLinks
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.NeuRechts
                            ListviewSubItem.ForeColor = Color.Black
                        Case Deklarationen.Synchronstatus.GeändertLinks
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GeändertRechts
                            ListviewSubItem.ForeColor = Color.Black
                        Case Deklarationen.Synchronstatus.GeändertBeideLinksNeuer
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GeändertBeideRechtsNeuer
                            ListviewSubItem.ForeColor = Color.Black
                        Case Deklarationen.Synchronstatus.GelöschtLinks
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GelöschtRechts
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.Aufgehoben
                            ListviewSubItem.ForeColor = Color.Blue
                    End Select
                    ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})

                    'aktueller Synchronstatus
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ' The current status serves as the image index and as the text, so its values
                    ' must be valid indexes in the list view's image list.
                    ListviewSubItem.ImageIndex = Datenbank.Ds("synchronstatus_aktuell")
                    ListviewSubItem.Text = Datenbank.Ds("synchronstatus_aktuell")
                    ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})

                    'Original Synchronstatus
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ListviewSubItem.Text = Datenbank.Ds("synchronstatus_original")
                    ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})

                    'Zieldatei
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ListviewSubItem.Text = Datenbank.Ds("zieldatei_datum") & vbNewLine
                    Try
                        ListviewSubItem.Text &= Format(Datenbank.Ds("zieldatei_länge"), "#,##0") & " Bytes"
                    Catch ex As Exception
                    End Try
                    Select Case Datenbank.Ds("synchronstatus_original")
                        Case Deklarationen.Synchronstatus.NeuLinks
                            ListviewSubItem.ForeColor = Color.Black
                        Case Deklarationen.Synchronstatus.NeuRechts
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GeändertLinks
                            ListviewSubItem.ForeColor = Color.Black
                        Case Deklarationen.Synchronstatus.GeändertRechts
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GeändertBeideLinksNeuer
                            ListviewSubItem.ForeColor = Color.Black
                        Case Deklarationen.Synchronstatus.GeändertBeideRechtsNeuer
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GelöschtLinks
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.GelöschtRechts
                            ListviewSubItem.ForeColor = Color.Red
                        Case Deklarationen.Synchronstatus.Aufgehoben
                            ListviewSubItem.ForeColor = Color.Blue
                    End Select
                    ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})

                    'letzteAktion
                    ListviewSubItem = New GlacialComponents.Controls.GLSubItem
                    ' The action text depends on both the original and the current status.
                    ListviewSubItem.Text = GetAktionText(Datenbank.Ds("synchronstatus_original"), Datenbank.Ds("synchronstatus_aktuell"))
                    ListviewItem.SubItems.AddRange(New GlacialComponents.Controls.GLSubItem() {ListviewSubItem})
                    ListView.Items.AddRange(New GlacialComponents.Controls.GLItem() {ListviewItem})
                    If Anzahl > 100 Then
                        ProgressBar.Value += 1
                    End If


                Loop
                If Anzahl > 100 Then
                    ProgressBar.Visible = False
                End If
            End If
            ListView.Refresh()


            'enthaltene Gruppen intialisieren
            AnzahlEingeleseneGelöschte = 0
            ' This grouping ignores the tab filter, so the captions count all visible pending
            ' rows, whatever tab is open. Statuses outside the four pairs, such as Aufgehoben, are
            ' not counted.
            Datenbank.Sql("SELECT Quelldateien.synchronstatus_original, Count(Quelldateien.synchronstatus_original) AS Anzahl")
            Datenbank.Sql("FROM Quelldateien")
            Datenbank.Sql("where anzeigen=-1 and synchronisiert=0")
            Datenbank.Sql("GROUP BY Quelldateien.synchronstatus_original;")
            Datenbank.DSO("", True)
            Do While Datenbank.Ds.Read
                Select Case Datenbank.Ds("synchronstatus_original")
                    Case Deklarationen.Synchronstatus.NeuLinks, Deklarationen.Synchronstatus.NeuRechts
                        neuAnzahl += Datenbank.Ds("anzahl")
                    Case Deklarationen.Synchronstatus.GeändertLinks, Deklarationen.Synchronstatus.GeändertRechts
                        geändertAnzahl += Datenbank.Ds("anzahl")
                    Case Deklarationen.Synchronstatus.GeändertBeideLinksNeuer, Deklarationen.Synchronstatus.GeändertBeideRechtsNeuer
                        beidseitigAnzahl += Datenbank.Ds("anzahl")
                    Case Deklarationen.Synchronstatus.GelöschtLinks, Deklarationen.Synchronstatus.GelöschtRechts
                        gelöschtAnzahl += Datenbank.Ds("anzahl")
                End Select
            Loop
            AnzahlEingeleseneDateien = neuAnzahl + geändertAnzahl + beidseitigAnzahl + gelöschtAnzahl
            AnzahlEingeleseneGelöschte = gelöschtAnzahl
            ' Captions and buttons change only for counts above 0. A zero count leaves the earlier
            ' caption, and nothing here disables the buttons.
            If AnzahlEingeleseneDateien > 0 Then
                TabView.TabPages(0).Text = "Alle (" & Format(AnzahlEingeleseneDateien, "#,##0") & ")"
            End If
            If neuAnzahl > 0 Then
                TabView.TabPages(2).Text = "Neue (" & Format(neuAnzahl, "#,##0") & ")"
            End If
            If geändertAnzahl > 0 Then
                TabView.TabPages(1).Text = "Geänderte (" & Format(geändertAnzahl, "#,##0") & ")"
            End If
            If beidseitigAnzahl > 0 Then
                TabView.TabPages(4).Text = "Beidseitig (" & Format(beidseitigAnzahl, "#,##0") & ")"
            End If
            If gelöschtAnzahl > 0 Then
                TabView.TabPages(3).Text = "Gelöschte (" & Format(gelöschtAnzahl, "#,##0") & ")"
            End If
            'Schaltflächen und Menüs aktivieren
            If AnzahlEingeleseneDateien > 0 Then
                ToolbarSynchronstart.Enabled = True
                MenüSynchronstart.Enabled = True
            End If

        Catch ex As Exception
            ' On any failure the progress bar is hidden and the message is shown. The connection
            ' is then closed after the Try block.
            ProgressBar.Visible = False
            Meldung.Fehlermeldung(ex.Message)
        End Try
        ' This runs after a normal end and after a reported error, but not after the early Exit
        ' Sub above.
        Datenbank.DBC()
    End Sub

#End Region

#Region "Pulldownmenü Profile"


    Private Sub MenüMarkierteDateien_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenüAktionen.Click
        Me.AnzeigeListviewMenü()
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only label cancels the rename. Otherwise the trimmed name is saved for
    ''' the profile id held in the node's Tag. LabelEdit is switched off after each attempt, so it
    ''' must be set again before the next edit.
    ''' </summary>
    Private Sub TreeViewProfile_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeViewProfile.AfterLabelEdit
        If Trim(e.Label) <> "" Then
            Datenbank.DBO("")
            Datenbank.Sql("update profile set profil ='" & Replace(Trim(e.Label), "'", "''") & "' where profil_id = " & e.Node.Tag)
            Datenbank.DBE("", True, True)
            Datenbank.DBC()
        Else
            e.CancelEdit = True
        End If
        TreeViewProfile.LabelEdit = False
    End Sub

    Public Sub TreeViewProfile_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewProfile.AfterSelect
        ' Store first, then refresh the menu, then reload the list. The node's Tag is converted to
        ' a Long profile id for both calls.
        ProfilMerken(e.Node.Tag)
        AnsichtMenüProfile()
        SynchrondateienEinlesen(e.Node.Tag)

    End Sub

    Sub ProfilMerken(ByVal profil_id As Long)
        Datenbank.DBO("")
        ' The UPDATE has no WHERE clause, so every row of _projekt gets this profile id.
        Datenbank.Sql("update _projekt set letztesProfil=" & profil_id)
        Datenbank.DBE("", True, True)
        Datenbank.DBC()
    End Sub

    ''' <summary>
    ''' Clears AusgewählterOrdner, then fills TreeViewOrdner only on a tab other than 0 and only
    ''' while the tree is empty. A filled tree is never rebuilt here.
    ''' </summary>
    Sub HoleOrdner()
        Dim Ordner As String = ""
        Dim Baum As TreeNode
        Dim OrdnerListe As String
        AusgewählterOrdner = ""
        If TabProfile.SelectedIndex = 0 Then
            Exit Sub
        End If
        If TreeViewOrdner.Nodes.Count > 0 Then
            Exit Sub
        End If
        OrdnerListe = ""
        ' Setting the separator to the system one keeps node paths in the same form as the stored
        ' folder paths.
        TreeViewOrdner.PathSeparator = IO.Path.DirectorySeparatorChar
        Datenbank.DBO("")
        Datenbank.Sql("Select Quelldateien.quelldatei_ordner")
        Datenbank.Sql("FROM Quelldateien")
        Datenbank.Sql("where synchronstatus_original>0")
        Datenbank.Sql("GROUP BY Quelldateien.quelldatei_ordner;")
        Datenbank.DSO("", True)
        ' File number 1 is written here. FileClose() with no arguments later closes every file
        ' opened through FileOpen.
        FileOpen(1, AppData & "Temp\ordner.csv", OpenMode.Output)
        PrintLine(1, """parent"";""ordner""")
        Do While Datenbank.Ds.Read
            Ordner = Backslash(Datenbank.Ds("quelldatei_ordner"), False, False, False)
            OrdnerListe = ""
            ' The path is split after each separator, with the accumulated prefix written as
            ' parent. "C:\A\B\" gives ("","C:\"), ("C:\","A\"), ("C:\A\","B\"). Text after the
            ' last separator is not written.
            Do While InStr(Ordner, IO.Path.DirectorySeparatorChar) <> 0
                PrintLine(1, """" & OrdnerListe & """;""" & Ordner.Substring(0, InStr(Ordner, IO.Path.DirectorySeparatorChar)) & """")
                OrdnerListe = OrdnerListe & Ordner.Substring(0, InStr(Ordner, IO.Path.DirectorySeparatorChar))
                ' InStr returns a 1-based position, which is used as a 0-based index just past the
                ' separator. For "C:\A\", InStr gives 3, so Substring(0,3) is "C:\" and
                ' Substring(3) is "A\".
                Ordner = Ordner.Substring(InStr(Ordner, IO.Path.DirectorySeparatorChar))
            Loop
        Loop
        FileClose()
        ' SELECT INTO creates tmp, so any old tmp table is dropped first, along with the old
        ' Ordner rows.
        Datenbank.DropTable("tmp")
        Datenbank.Sql("DELETE * FROM Ordner;")
        Datenbank.DBE("", True, True)
        ' The text driver reads the CSV column layout from a schema.ini file in the same folder as
        ' the CSV.
        WriteRessource(My.Resources.SchemaOrdner, "schema.ini")
        Datenbank.Sql("SELECT * INTO tmp FROM [Text;DATABASE=" & AppData & "Temp].[ordner.csv]")
        Datenbank.DBE("", True, True)
        ' Many files share path prefixes, so GROUP BY keeps each parent/folder pair only once.
        Datenbank.Sql("INSERT INTO Ordner ( parent, ordner ) SELECT tmp.parent, tmp.ordner FROM tmp GROUP BY tmp.parent, tmp.ordner;")
        Datenbank.DBE("", True, True)
        Datenbank.DropTable("tmp")

        'ersten Ordner einlesen 
        Datenbank.Sql("Select ordner")
        Datenbank.Sql("FROM ordner")
        ' Root entries are the rows written with an empty parent field, which the text import
        ' stores as Null.
        Datenbank.Sql("WHERE parent Is Null")
        Datenbank.Sql("ORDER BY ordner;")
        Datenbank.DSO("", True)
        Do While Datenbank.Ds.Read
            Ordner = Datenbank.Ds("ordner")
            ' The trailing separator is removed for display, so "C:\" shows as "C:".
            Ordner = Ordner.Substring(0, Ordner.Length - 1)
            Baum = New TreeNode
            Baum.SelectedImageIndex = 2
            Baum.ImageIndex = 2
            Baum.Text = Ordner
            TreeViewOrdner.Nodes.Add(Baum)
            Datenbank.Sql("Select Ordner.ordner")
            Datenbank.Sql("FROM Ordner")
            ' Ds stays open over the roots while Ds1 reads each root's direct children. These are
            ' added only as text nodes, one level deep.
            Datenbank.Sql("WHERE (((Ordner.parent)='" & Replace(Datenbank.Ds("ordner"), "'", "''") & "'))")
            Datenbank.Sql("ORDER BY Ordner.ordner;")
            Datenbank.DSO1("", True)
            Do While Datenbank.Ds1.Read
                Ordner = Datenbank.Ds1("ordner")
                Ordner = Ordner.Substring(0, Ordner.Length - 1)
                Baum.Nodes.Add(Ordner)
            Loop
        Loop
        Datenbank.DBC()
    End Sub


    Private Sub TreeViewOrdner_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewOrdner.BeforeExpand
        ' Expanding a node hands it to ReadDirectory, which receives that node.
        Me.ReadDirectory(e.Node)
    End Sub

#End Region


End Class
