''' <summary>
''' Dialog that creates a new profile beneath the node currently selected in
''' FileLogger.TreeViewProfile. The OK handler maps the checked sync-type option to a type number
''' and an icon pair. It asks Datenbank.ProfilNeuanlage for a record under the selected node's Tag,
''' then inserts a matching child node whose Tag holds the returned number. The name box gates the
''' OK button through its TextChanged handler, and clicking an option returns focus to it. Both
''' buttons set DialogResult before closing, so the caller can tell the outcome.
''' </summary>
Public Class Projekt

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Dim Nodeindex, Index As Integer, Nr As Long
        Dim newnode As TreeNode
        ' The trimmed name is stored and shown, matching the emptiness check in
        ' ProjektName_TextChanged.
        ProjektName.Text = Trim(ProjektName.Text)

        ' Image indexes step by 14 per type; for example, type 3 uses 34, and 35 when selected.
        ' With no option checked, Index and Nodeindex both stay 0.
        If Synchrontyp1.Checked Then
            Index = 1 : Nodeindex = 6
        ElseIf Synchrontyp2.Checked Then
            Index = 2 : Nodeindex = 20
        ElseIf Synchrontyp3.Checked Then
            Index = 3 : Nodeindex = 34
        ElseIf Synchrontyp4.Checked Then
            Index = 4 : Nodeindex = 48
        ElseIf Synchrontyp5.Checked Then
            Index = 5 : Nodeindex = 62
        End If
        With FileLogger.TreeViewProfile
            ' This needs a selected node whose Tag converts to Long, because that Tag is passed to
            ' the database as the parent.
            Nr = Datenbank.ProfilNeuanlage(CLng(.SelectedNode.Tag), True, Index, ProjektName.Text)
            newnode = New TreeNode(ProjektName.Text)
            newnode.Tag = Nr
            newnode.ImageIndex = Nodeindex
            newnode.SelectedImageIndex = Nodeindex + 1
            .SelectedNode.Nodes.Add(newnode)
            .SelectedNode = newnode
            .SelectedNode.EnsureVisible()
            .SelectedNode.Expand()
        End With
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ProjektName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjektName.TextChanged
        ButtonOk.Enabled = Trim(ProjektName.Text).Length > 0
    End Sub

    Private Sub Synchrontyp3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Synchrontyp3.Click
        ProjektName.Focus()
    End Sub

    Private Sub Synchrontyp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Synchrontyp1.Click
        ProjektName.Focus()
    End Sub

    Private Sub Synchrontyp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Synchrontyp2.Click
        ProjektName.Focus()
    End Sub

    Private Sub Projekt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dallemex.Formular.Zentrieren(Me)
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
    End Sub
End Class
