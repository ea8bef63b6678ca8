' Part of the main form: it loads the profile hierarchy from the Jet database into TreeViewProfile
' and handles the menu, context-menu and toolbar commands that create, rename, delete, reset,
' compare and open profiles and groups. HoleProfile reads the last-used profile id into MyProfilId
' and loads every profile row into one DataTable. HoleSubProfile then walks that table recursively
' by parent_id and selects the node whose Tag matches MyProfilId. Each node's Tag holds its
' profil_id, and every command reads the selected node's Tag to find its database row.
' AnsichtMenüProfile and AnzeigeListviewMenü recompute captions and enabled states each time a
' menu opens, and the duplicated menu, context-menu and toolbar handlers forward to shared
' routines. Database reads go through the shared Database.Datenbank object, opened with DBO and
' closed with DBC around each use.
Imports System.IO
Imports System.Data.Common
Imports System.ComponentModel
Imports FTP = edtFTPnetPRO
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports Database
Imports System.Windows.Forms.DragEventArgs
Imports Dallemex
Imports System.Security.AccessControl
Imports GlacialList.List
Imports Prozess_Dialog
Imports System.Data.SqlClient
Imports FileLogger.Deklarationen
Imports FileLogger.Standard
Imports Jet.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.VisualBasic.Compatibility
Imports LiveUpdate
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form


    Private Sub HoleProfile()
        ' Only the first row of _projekt is read, and its letztesprofil value decides which tree
        ' node starts out selected.
        Database.Datenbank.DBO("")
        Database.Datenbank.Sql("select * from _projekt")

        Database.Datenbank.DSO("", True)
        Database.Datenbank.Ds.Read()

        MyProfilId = Database.Datenbank.Ds("letztesprofil")
        Database.Datenbank.DBC()

        ' Eine neue Instanz des DataAdapter erzeugen.
        Dim adapter As OleDbDataAdapter
        Dim cn As OleDbConnection
        Dim Abfrage As String
        Dim Verbindungstext As String

        ' ein DataTable-Objekt erstellen.
        Dim myDataTable As New DataTable("ordner")
        Dim myCommandBuilder As OleDbCommandBuilder


        ' The Jet connection uses the same DataSource as the shared Database object, so the tree
        ' is built from the same file the other queries use.
        Verbindungstext = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Database.Datenbank.DataSource
        Abfrage = "SELECT * FROM profile ORDER BY profil_path,gruppe;"

        cn = New OleDbConnection(Verbindungstext)

        adapter = New OleDbDataAdapter(Abfrage, cn)
        myCommandBuilder = New OleDbCommandBuilder(adapter)

        ' Füllen des DataTable-Objekt durch DataAdapter
        adapter.Fill(myDataTable)


        Dim myDataRow As DataRow
        Dim tnProfil As TreeNode
        Dim mytv As TreeView
        Dim ex As Exception

        mytv = TreeViewProfile
        mytv.BeginUpdate()
        'zuerst löschen der Nodes
        mytv.Nodes.Clear()

        ' The loop stops at the first row whose parent_id is not 0. Root rows must therefore come
        ' first in the profil_path, gruppe order, because a root row placed after a child row
        ' never gets a node.
        For Each myDataRow In myDataTable.Rows
            If myDataRow("parent_id") = 0 Then
                tnProfil = New TreeNode(myDataRow("profil"))
                ' The root caption is replaced by the database file name without its extension, so
                ' a DataSource of Sync.mdb shows the root as Sync instead of its profil value.
                tnProfil.Text = System.IO.Path.GetFileNameWithoutExtension(Database.Datenbank.DataSource)
                tnProfil.Tag = myDataRow("profil_id").ToString
                tnProfil.ImageIndex = 4
                tnProfil.SelectedImageIndex = 5
                mytv.Nodes.Add(tnProfil)
                ' Tag holds a string while MyProfilId may be numeric, so VB's loose comparison is
                ' what lets "5" match 5 here.
                If tnProfil.Tag = MyProfilId Then
                    TreeViewProfile.SelectedNode = tnProfil
                End If
                ' Children are attached before the root is expanded, so the whole subtree is
                ' already built when the root opens.
                HoleSubProfile(tnProfil, myDataTable, Convert.ToInt32(myDataRow("profil_id")))
                tnProfil.Expand()
            Else
                Exit For
            End If


        Next



        'Offener Ordner markieren
        Try
            ' If no node matched MyProfilId, SelectedNode is Nothing and the resulting exception
            ' is swallowed, so loading still reaches EndUpdate.
            mytv.SelectedNode.EnsureVisible()
            mytv.SelectedNode.Expand()
        Catch ex
        End Try
        mytv.EndUpdate()
        mytv = Nothing

    End Sub
    ''' <summary>
    ''' Recursively adds every row whose parent_id equals ID as a child of Tn and descends into each
    ''' child with the same table, so the table is filled once and never queried again. It can
    ''' select a node along the way, but no return value is assigned.
    ''' </summary>
    Function HoleSubProfile(ByRef Tn As TreeNode, ByRef dt As DataTable, ByVal ID As Integer) As Boolean

        Dim dr As DataRow()
        Dim tnUnter As TreeNode
        Dim iIcon As Integer
        Dim o As DataRow
        ' Within one parent, rows sort by synchrontyp, then groups before plain profiles (gruppe
        ' desc), then by name. For example, ID 3 yields the rows with parent_id = 3, and each one
        ' ends up under the node tagged "3".
        dr = dt.Select("parent_id = " & ID.ToString, " synchrontyp, gruppe desc ,profil")
        For Each o In dr
            tnUnter = New TreeNode(o("profil").ToString)
            tnUnter.Tag = o("profil_id").ToString
            ' GetProfilIcon picks the icon from group flag, sync type, path mode, notation and
            ' lock state, and the selected icon is always the next index in the image list.
            iIcon = Standard.GetProfilIcon(o("gruppe"), o("synchrontyp"), o("ordnerabsolut"), o("schreibweise"), o("gesperrt"))
            ' An exception while setting the image index is ignored, so the node is still added
            ' with its default image.
            Try
                tnUnter.ImageIndex = iIcon
                tnUnter.SelectedImageIndex = iIcon + 1
            Catch ex As Exception
            End Try

            Tn.Nodes.Add(tnUnter)
            If tnUnter.Tag = MyProfilId Then
                TreeViewProfile.SelectedNode = tnUnter
            End If
            ' Depth follows the parent_id chain, so the ids in the table must form a tree for this
            ' recursion to end.
            HoleSubProfile(tnUnter, dt, CInt(o("profil_id")))
        Next

    End Function

#Region "Menüleiste"

    Private Sub MenüDatenbankwartung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüDatenbankwartung.Click
        ' The file lists and folder tree are emptied and the first tab is shown before maintenance
        ' runs, so no entries from before the update stay on screen.
        AlleDateilisteLeeren()
        TreeViewOrdner.Nodes.Clear()
        TabProfile.SelectedIndex = 0
        Datenbank.DatenbankUpdate("Datenbankwartung")
    End Sub

    Private Sub MenüBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüBeenden.Click
        Application.Exit()
    End Sub

    Private Sub CMenüLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüLöschen.Click
        ProfilLöschen()
    End Sub

    Private Sub CMenüProfile_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenüProfile.Opening
        ' AnsichtMenüProfile returns False when no node is selected, which cancels the context
        ' menu instead of showing it with stale captions.
        If Not AnsichtMenüProfile() = True Then e.Cancel = True
    End Sub

    Public Sub ProfilLöschen()
        Dim tv As TreeView
        tv = TreeViewProfile
        If IsNothing(tv.SelectedNode) Then Exit Sub
        ' The node whose Tag equals 1 can never be deleted, and AnsichtMenüProfile also disables
        ' deletion for it.
        If tv.SelectedNode.Tag = 1 Then Exit Sub
        If Dallemex.Meldung.Msg("Soll das Profil """ & tv.SelectedNode.Text & """ unwiderruflich gelöscht werden?", Dallemex.Meldung.Stil.Frage, Dallemex.Meldung.Buttons.Standard, Dallemex.Meldung.ButtonDefault.Btn1, "", "", False, "", False) = Dallemex.Meldung.Ergebnis.Ja Then
            ' Stored entries for the profile are removed before the node leaves the tree. Here the
            ' flag is False, unlike the reset in AlleEinträgeEntfernen, which passes True.
            AlleEinträgeLöschen(tv.SelectedNode.Tag, False)
            tv.SelectedNode.Remove()
        End If
        tv = Nothing

    End Sub

    ''' <summary>
    ''' Sets captions and enabled states for the profile commands from the selected node and its
    ''' database row, and returns True, or returns False without changing anything when no node is
    ''' selected. The return type is left as Object.
    ''' </summary>
    Private Function AnsichtMenüProfile()
        Dim tv As TreeView
        tv = TreeViewProfile
        If Not IsNothing(tv.SelectedNode) Then

            MenüEigenschaften.Text = "&Eigenschaften von """ & tv.SelectedNode.Text & """"
            CMenüEigenschaften.Text = "Eigenschaften von """ & tv.SelectedNode.Text & """"
            ToolbarEigenschaften.ToolTipText = "Eigenschaften von """ & tv.SelectedNode.Text & """"
            MenüLöschen.Text = """" & tv.SelectedNode.Text & """ &löschen"
            CMenüLöschen.Text = """" & tv.SelectedNode.Text & """ löschen"
            ToolbarLöschen.ToolTipText = """" & tv.SelectedNode.Text & """ löschen"

            ' Everything is enabled first and then narrowed down by the checks below, so the
            ' result depends only on the current selection and not on what the last call left
            ' behind.
            MenüNeuesProjekt.Enabled = True
            CMenüNeuesProjekt.Enabled = True
            ToolbarNeuesProjekt.Enabled = True
            MenüNeueGruppe.Enabled = True
            CMenüNeueGruppe.Enabled = True
            ToolbarNeueGruppe.Enabled = True
            MenüNeuesProfil.Enabled = True
            CMenüNeuesProfil.Enabled = True
            ToolbarNeuesProfil.Enabled = True
            MenüLöschen.Enabled = True
            CMenüLöschen.Enabled = True
            ToolbarLöschen.Enabled = True
            MenüEigenschaften.Enabled = True
            CMenüEigenschaften.Enabled = True
            ToolbarEigenschaften.Enabled = True
            MenüAlleEinträgeEntfernen.Enabled = True
            CMenüAlleEinträgeEntfernen.Enabled = True
            MenüAbgleich.Enabled = True
            ToolbarAbgleich.Enabled = True
            MenüVerknüpfungErstellen.Enabled = True
            CMenüVerknüpfungErstellen.Enabled = True
            MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Enabled = True
            CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Enabled = True

            ' For Tag 1 only "new project" and "properties" stay enabled; for every other node
            ' "new project" is disabled instead.
            If tv.SelectedNode.Tag = 1 Then
                MenüNeueGruppe.Enabled = False
                CMenüNeueGruppe.Enabled = False
                ToolbarNeueGruppe.Enabled = False
                MenüNeuesProfil.Enabled = False
                CMenüNeuesProfil.Enabled = False
                ToolbarNeuesProfil.Enabled = False
                MenüLöschen.Enabled = False
                CMenüLöschen.Enabled = False
                ToolbarLöschen.Enabled = False
                MenüAbgleich.Enabled = False
                ToolbarAbgleich.Enabled = False
                MenüVerknüpfungErstellen.Enabled = False
                CMenüVerknüpfungErstellen.Enabled = False
            Else
                MenüNeuesProjekt.Enabled = False
                CMenüNeuesProjekt.Enabled = False
                ToolbarNeuesProjekt.Enabled = False
            End If

            ' The row of the selected profile decides the remaining states, and the connection
            ' stays open until DBC further down.
            Database.Datenbank.DBO("")
            Database.Datenbank.Sql("select * from profile where profil_id=" & TreeViewProfile.SelectedNode.Tag)
            Database.Datenbank.DSO("", True)
            Database.Datenbank.Ds.Read()
            CMenüAlleQuelleWiederherstellen.Enabled = False
            ToolbarAlleQuellenWiederherstellen.Enabled = False

            If Not Database.Datenbank.Ds("gruppe") Then
                ' For a plain profile the new-profile caption names the parent group, because
                ' NeuesProfil creates the new profile there.
                MenüNeuesProfil.Text = "neues Profil unter """ & tv.SelectedNode.Parent.Text & """..."
                ToolbarNeuesProfil.Text = "neues Profil unter """ & tv.SelectedNode.Parent.Text & """..."
                CMenüNeuesProfil.Text = "neues Profil unter """ & tv.SelectedNode.Parent.Text & """..."
                MenüAlleEinträgeEntfernen.Text = "Synchronstatus im Profil """ & tv.SelectedNode.Text & """ zurücksetzen"
                CMenüAlleEinträgeEntfernen.Text = "Synchronstatus im Profil """ & tv.SelectedNode.Text & """ zurücksetzen"
                MenüNeueGruppe.Enabled = False
                CMenüNeueGruppe.Enabled = False
                ToolbarNeueGruppe.Enabled = False
                ' Restoring all sources is offered only for profiles of type Spiegelung or
                ' Synchronisation.
                Select Case Database.Datenbank.Ds("synchrontyp")
                    Case SynchronTyp.Spiegelung, SynchronTyp.Synchronisation
                        CMenüAlleQuelleWiederherstellen.Enabled = True
                        ToolbarAlleQuellenWiederherstellen.Enabled = True
                End Select

            Else
                MenüNeuesProfil.Text = "&neues Profil unter """ & tv.SelectedNode.Text & """..."
                ToolbarNeuesProfil.Text = "neues Profil unter """ & tv.SelectedNode.Text & """..."
                CMenüNeuesProfil.Text = "neues Profil unter """ & tv.SelectedNode.Text & """..."
                MenüAlleEinträgeEntfernen.Text = "Synchronstatus in Gruppe """ & tv.SelectedNode.Text & """ &zurücksetzen"
                CMenüAlleEinträgeEntfernen.Text = "Synchronstatus in Gruppe """ & tv.SelectedNode.Text & """ zurücksetzen"

                MenüEigenschaften.Enabled = False
                CMenüEigenschaften.Enabled = False
                ToolbarEigenschaften.Enabled = False
            End If

            ' This check runs for groups and profiles alike, and it disables the reset for types
            ' IstRoot and Spiegelung.
            Select Case Database.Datenbank.Ds("synchrontyp")
                Case SynchronTyp.IstRoot, SynchronTyp.Spiegelung
                    MenüAlleEinträgeEntfernen.Enabled = False
                    CMenüAlleEinträgeEntfernen.Enabled = False
            End Select


            Database.Datenbank.DBC()

            ' The captions below depend on the enabled states set above, so they must stay after
            ' every enable or disable step.
            If MenüNeuesProjekt.Enabled = True Then
                MenüNeuesProjekt.Text = "&neues Projekt unter """ & tv.SelectedNode.Text & """..."
                CMenüNeuesProjekt.Text = "neues Projekt unter """ & tv.SelectedNode.Text & """..."
                ToolbarNeuesProjekt.Text = "neues Projekt unter """ & tv.SelectedNode.Text & """..."
            Else
                MenüNeuesProjekt.Text = "&neues Projekt"
                CMenüNeuesProjekt.Text = "neues Projekt"
                ToolbarNeuesProjekt.Text = "neues Projekt"
            End If
            If MenüNeueGruppe.Enabled = True Then
                MenüNeueGruppe.Text = "neue &Gruppe unter """ & tv.SelectedNode.Text & """"
                ToolbarNeueGruppe.Text = "neue Gruppe unter """ & tv.SelectedNode.Text & """"
                CMenüNeueGruppe.Text = "neue Gruppe unter """ & tv.SelectedNode.Text & """"
            Else
                MenüNeueGruppe.Text = "neue &Gruppe"
                ToolbarNeueGruppe.Text = "neue Gruppe"
                CMenüNeueGruppe.Text = "neue Gruppe"
            End If
            ' Taking over the loaded files as the current state makes sense only if files have
            ' been loaded, so a count of 0 disables it.
            If AnzahlEingeleseneDateien = 0 Then
                MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Enabled = False
                CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Enabled = False
            End If

            Return True
        Else
            Return False
        End If

    End Function

    Private Sub HauptMenü_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles HauptMenü.ItemClicked
        AnsichtMenüProfile()

    End Sub

    Private Sub CMenüListview_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenüListview.Opening
        AnzeigeListviewMenü()
    End Sub

    Public Sub AnzeigeListviewMenü()

        ' With an empty list, the context menu and both file submenus are disabled whatever the
        ' selection is.
        CMenüListview.Enabled = ListView.Items.Count > 0
        MenüAlleDateien.Enabled = ListView.Items.Count > 0
        MenüMarkierteDateien.Enabled = ListView.Items.Count > 0
        MenüAlsQuelleÜbernehmen.Enabled = True
        CMenüAlsQuelleÜbernehmen.Enabled = True
        MenüAlsZielÜbernehmen.Enabled = True
        CMenüAlsZielÜbernehmen.Enabled = True
        MenüQuelleLöschen.Enabled = True
        CMenüQuelleLöschen.Enabled = True
        MenüZielLöschen.Enabled = True
        CMenüZielLöschen.Enabled = True
        MenüWieEmpfohlen.Enabled = True
        CMenüWieEmpfohlen.Enabled = True
        MenüIgnorieren.Enabled = True
        CMenüIgnorieren.Enabled = True

        ' Only a single selection is checked in detail; with several items selected, all per-item
        ' actions stay enabled.
        If ListView.SelectedItems.Count = 1 Then
            If ListView.SelectedItems.Item(0).tag > 0 Then
                ' Sub-item 3 of the selected row holds a code as text. Codes 3 to 6 keep every
                ' action, and only 1, 2, 7 and 8 disable some.
                Select Case ListView.Items.Item(ListView.SelectedIndicies.Item(0)).SubItems(3).Text
                    Case "3"
                    Case "4"
                    Case "5"
                    Case "6"
                    ' Codes 1 and 8 disable taking the item as source and deleting the target.
                    Case "1"
                        MenüAlsQuelleÜbernehmen.Enabled = False
                        CMenüAlsQuelleÜbernehmen.Enabled = False
                        MenüZielLöschen.Enabled = False
                        CMenüZielLöschen.Enabled = False
                    ' Codes 2 and 7 disable taking the item as target and deleting the source.
                    Case "2"
                        MenüAlsZielÜbernehmen.Enabled = False
                        CMenüAlsZielÜbernehmen.Enabled = False
                        MenüQuelleLöschen.Enabled = False
                        CMenüQuelleLöschen.Enabled = False
                    Case "7"
                        MenüAlsZielÜbernehmen.Enabled = False
                        CMenüAlsZielÜbernehmen.Enabled = False
                        MenüQuelleLöschen.Enabled = False
                        CMenüQuelleLöschen.Enabled = False
                    Case "8"
                        MenüAlsQuelleÜbernehmen.Enabled = False
                        CMenüAlsQuelleÜbernehmen.Enabled = False
                        MenüZielLöschen.Enabled = False
                        CMenüZielLöschen.Enabled = False
                End Select
                ' When sub-item 3 and sub-item 2 hold the same text, the "as recommended" entries
                ' are disabled.
                If ListView.Items.Item(ListView.SelectedIndicies.Item(0)).SubItems(3).Text = ListView.Items.Item(ListView.SelectedIndicies.Item(0)).SubItems(2).Text Then
                    MenüWieEmpfohlen.Enabled = False
                    CMenüWieEmpfohlen.Enabled = False
                End If
            Else
                ' A selected row whose tag is not above 0 disables the whole context menu and the
                ' marked-files submenu.
                CMenüListview.Enabled = False
                MenüMarkierteDateien.Enabled = False
            End If


        ElseIf ListView.SelectedItems.Count = 0 Then
            ' With nothing selected, every per-item action is disabled.
            MenüAlsQuelleÜbernehmen.Enabled = False
            CMenüAlsQuelleÜbernehmen.Enabled = False
            MenüAlsZielÜbernehmen.Enabled = False
            CMenüAlsZielÜbernehmen.Enabled = False
            MenüQuelleLöschen.Enabled = False
            CMenüQuelleLöschen.Enabled = False
            MenüZielLöschen.Enabled = False
            CMenüZielLöschen.Enabled = False
            MenüWieEmpfohlen.Enabled = False
            CMenüWieEmpfohlen.Enabled = False
            MenüIgnorieren.Enabled = False
            CMenüIgnorieren.Enabled = False


        End If


    End Sub


    Private Sub MenüNeuesProjekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüNeuesProjekt.Click
        ' With no selection, AnsichtMenüProfile only returns False and changes no menu item, so
        ' the handler just ends without opening the dialog.
        If IsNothing(TreeViewProfile.SelectedNode) Then
            AnsichtMenüProfile()
            Exit Sub
        End If
        Projekt.ShowDialog()
        Projekt.Dispose()
    End Sub

    Private Sub CMenüNeuesProjekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüNeuesProjekt.Click
        If IsNothing(TreeViewProfile.SelectedNode) Then
            AnsichtMenüProfile()
            Exit Sub
        End If
        Projekt.ShowDialog()
        Projekt.Dispose()
    End Sub

    Private Sub CMenüNeuesProfil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüNeuesProfil.Click
        NeuesProfil()

    End Sub

    Private Sub MenüNeuesProfil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüNeuesProfil.Click
        NeuesProfil()
    End Sub

    Private Sub MenüNeueGruppe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüNeueGruppe.Click
        NeueGruppe()
    End Sub

    Private Sub CMenüNeueGruppe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüNeueGruppe.Click
        NeueGruppe()
    End Sub

    Private Sub NeueGruppe()
        Dim TV As TreeView
        Dim iprofil_id As Integer
        Dim inewID As Integer
        Dim tnNeuerOrdner As TreeNode

        TV = TreeViewProfile
        If IsNothing(TV.SelectedNode) Then Exit Sub

        Database.Datenbank.DBO("")
        Database.Datenbank.Sql("select * from profile where profil_id=" & TV.SelectedNode.Tag)
        Database.Datenbank.DSO("", True)
        Database.Datenbank.Ds.Read()


        ' The sync type of the selected node picks the image index of the new group. Any type
        ' other than these three leaves index 0.
        Select Case Database.Datenbank.Ds("synchrontyp")
            Case SynchronTyp.Synchronisation
                iprofil_id = 6
            Case SynchronTyp.Spiegelung
                iprofil_id = 20
            Case SynchronTyp.FtpUpload
                iprofil_id = 34
        End Select

        ' The new group row is created first so that its id can become the new node's Tag. The
        ' True argument marks it as a group, and it inherits the selected node's sync type.
        inewID = Datenbank.ProfilNeuanlage(TV.SelectedNode.Tag, True, Database.Datenbank.Ds("synchrontyp"), "Neue Gruppe")
        tnNeuerOrdner = New TreeNode("Neue Gruppe")
        tnNeuerOrdner.Tag = inewID
        tnNeuerOrdner.ImageIndex = iprofil_id
        tnNeuerOrdner.SelectedImageIndex = iprofil_id + 1
        TV.SelectedNode.Nodes.Add(tnNeuerOrdner)
        TV.SelectedNode = tnNeuerOrdner
        TV.SelectedNode.EnsureVisible()
        TV.SelectedNode.Expand()
        ' LabelEdit must be on before BeginEdit, or the TreeView refuses the edit. Here it puts
        ' the new group straight into rename mode.
        TV.LabelEdit = True
        TV.SelectedNode.BeginEdit()

        ' The connection opened for the type lookup stays open across node creation and closes
        ' only here.
        Database.Datenbank.DBC()

        TV = Nothing
    End Sub

    Private Sub NeuesProfil()
        Dim iprofil_id As Long
        Dim inewID As Long
        Dim tv As TreeView
        Dim tn As TreeNode

        tv = TreeViewProfile
        If IsNothing(tv.SelectedNode) Then Exit Sub
        iprofil_id = tv.SelectedNode.Tag
        ' A profile can only be created inside a group. If the selection is a plain profile, its
        ' parent is tried next, and only if that is no group either does the user get a message.
        If Not IstGruppe(iprofil_id) Then

            iprofil_id = tv.SelectedNode.Parent.Tag

            If Not IstGruppe(iprofil_id) Then
                Meldung.Msg("Sie müssen einen Gruppe auswählen, um eine neues Profil anzulegen.", Meldung.Stil.Information, Meldung.Buttons.Standard, Meldung.ButtonDefault.Btn1, "", "", False, "", False)
                Exit Sub
            Else
                ' The parent group becomes the selected node, so the new node below is added under
                ' the group and not under the profile.
                tv.SelectedNode = tv.SelectedNode.Parent
            End If


        End If
        Database.Datenbank.DBO("")
        Database.Datenbank.Sql("select * from profile where profil_id=" & iprofil_id)
        Database.Datenbank.DSO("", True)
        Database.Datenbank.Ds.Read()
        ' The group row is read so that the new profile inherits its sync type, and the False
        ' argument marks the row as a plain profile.
        inewID = Datenbank.ProfilNeuanlage(iprofil_id, False, Database.Datenbank.Ds("synchrontyp"), "Neues Profil")
        tn = New TreeNode("Neues Profil")
        tn.Tag = inewID
        tn.ImageIndex = 2
        tn.SelectedImageIndex = 3
        tv.SelectedNode.Nodes.Add(tn)
        tv.SelectedNode = tn
        tv.SelectedNode.EnsureVisible()
        tv.SelectedNode.Expand()

        Database.Datenbank.DBC()

        tv = Nothing

        ' MyProfilId is set to the new id before the properties dialog opens, the same order
        ' ÖffneEigenschaften uses for an existing profile.
        MyProfilId = inewID
        ProfilForm.ShowDialog()
        ProfilForm.Dispose()
    End Sub

    Private Sub CMenüUmbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüUmbenennen.Click
        ' LabelEdit is switched on right before BeginEdit because the TreeView accepts BeginEdit
        ' only when label editing is allowed.
        TreeViewProfile.LabelEdit = True
        TreeViewProfile.SelectedNode.BeginEdit()

    End Sub

    Private Sub MenüUmbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüUmbenennen.Click
        If IsNothing(TreeViewProfile.SelectedNode) Then
            AnsichtMenüProfile()
            Exit Sub
        End If
        TreeViewProfile.LabelEdit = True
        TreeViewProfile.SelectedNode.BeginEdit()
    End Sub

    Private Sub CMenüEigenschaften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüEigenschaften.Click
        ÖffneEigenschaften()
    End Sub

    Private Sub MenüEigenschaften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüEigenschaften.Click
        ÖffneEigenschaften()
    End Sub

    Public Sub ÖffneEigenschaften()
        If IsNothing(TreeViewProfile.SelectedNode) Then
            AnsichtMenüProfile()
            Exit Sub
        End If
        ' The selected node's Tag is stored in MyProfilId before the dialog is shown.
        MyProfilId = TreeViewProfile.SelectedNode.Tag
        ProfilForm.ShowDialog()
        ProfilForm.Dispose()
    End Sub

    Private Sub CMenüAlleEinträgeEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenüAlleEinträgeEntfernen.Click
        AlleEinträgeEntfernen(TreeViewProfile.SelectedNode.Tag)
    End Sub

    Private Sub MenüAlleEinträgeEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAlleEinträgeEntfernen.Click
        AlleEinträgeEntfernen(TreeViewProfile.SelectedNode.Tag)
    End Sub

    Public Sub AlleEinträgeEntfernen(ByVal profil_id As Object)
        Dim isGruppe As String
        ' The message text says "in Gruppe" or "im Profil" depending on whether the id belongs to
        ' a group.
        If IstGruppe(profil_id) Then
            isGruppe = "in Gruppe"
        Else
            isGruppe = "im Profil"
        End If

        If Meldung.Msg("Alle gespeicherten Synchronisationsdaten " & isGruppe & " """ & TreeViewProfile.SelectedNode.Text & """ werden unwiderruflich zurückgesetzt.", Meldung.Stil.Warnung, Meldung.Buttons.OkAbbrechen, Meldung.ButtonDefault.Btn1, "", "", False, "", False) = DialogResult.OK Then
            ' The reset runs only if the warning is confirmed with OK, and it passes True, unlike
            ' the delete path in ProfilLöschen.
            Standard.AlleEinträgeLöschen(profil_id, True)
        End If
    End Sub
#End Region

#Region "Toolbar"

    Private Sub ToolbarNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarNeu.Click
        AnsichtMenüProfile()
    End Sub

    Private Sub ToolbarNeuesProjekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarNeuesProjekt.Click
        If IsNothing(TreeViewProfile.SelectedNode) Then
            AnsichtMenüProfile()
            Exit Sub
        End If
        Projekt.ShowDialog()
        Projekt.Dispose()
    End Sub

    Private Sub ToolbarNeueGruppe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarNeueGruppe.Click
        NeueGruppe()
    End Sub

    Private Sub ToolbarNeuesProfil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarNeuesProfil.Click
        NeuesProfil()
    End Sub

    Private Sub ToolbarEigenschaften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarEigenschaften.Click
        ÖffneEigenschaften()
    End Sub

    Private Sub ToolbarNeu_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolbarNeu.ButtonClick
        ' Clicking the main part of the split button opens its drop-down, so both parts of the
        ' button show the list of new items.
        ToolbarNeu.ShowDropDown()
    End Sub

    Private Sub ToolbarLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarLöschen.Click
        ProfilLöschen()
    End Sub

    Private Sub ToolbarAbgleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarAbgleich.Click
        Dateiabgleich()
    End Sub

    Private Sub ToolbarSynchronstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarSynchronstart.Click
        Synchronstart()
    End Sub
#End Region

    Private Sub MenüAbgleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüAbgleich.Click
        Dateiabgleich()
    End Sub

    Private Sub MenüSynchronstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenüSynchronstart.Click
        Synchronstart()
    End Sub

    Public Sub Dateiabgleich()
        If Not IsNothing(TreeViewProfile.SelectedNode) Then
            ' Dummyprofil is cleared and cmdProfil is set to the selected profile before
            ' StartAbgleich runs, so the comparison starts from this selection.
            Dummyprofil = ""
            cmdProfil = TreeViewProfile.SelectedNode.Tag
            StartAbgleich()
        Else
            AnsichtMenüProfile()
        End If
    End Sub

End Class
