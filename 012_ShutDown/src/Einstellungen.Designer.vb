<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Einstellungen
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.LabelWochentage = New System.Windows.Forms.Label()
        Me.Wochentage = New System.Windows.Forms.CheckedListBox()
        Me.LabelProzesse = New System.Windows.Forms.Label()
        Me.Prozesse = New System.Windows.Forms.TextBox()
        Me.LabelProzesseBeenden = New System.Windows.Forms.Label()
        Me.ProzesseBeenden = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelWochentage
        '
        Me.LabelWochentage.Location = New System.Drawing.Point(12, 9)
        Me.LabelWochentage.Size = New System.Drawing.Size(300, 20)
        Me.LabelWochentage.Text = "An diesen Tagen herunterfahren statt Energie sparen:"
        '
        'Wochentage
        '
        Me.Wochentage.CheckOnClick = True
        Me.Wochentage.Location = New System.Drawing.Point(12, 32)
        Me.Wochentage.Name = "Wochentage"
        Me.Wochentage.Size = New System.Drawing.Size(300, 124)
        '
        'LabelProzesse
        '
        Me.LabelProzesse.Location = New System.Drawing.Point(12, 164)
        Me.LabelProzesse.Size = New System.Drawing.Size(300, 20)
        Me.LabelProzesse.Text = "Kein Energiesparen, solange aktiv (; getrennt):"
        '
        'Prozesse
        '
        Me.Prozesse.Location = New System.Drawing.Point(12, 186)
        Me.Prozesse.Name = "Prozesse"
        Me.Prozesse.Size = New System.Drawing.Size(300, 20)
        '
        'LabelProzesseBeenden
        '
        Me.LabelProzesseBeenden.Location = New System.Drawing.Point(12, 214)
        Me.LabelProzesseBeenden.Size = New System.Drawing.Size(300, 20)
        Me.LabelProzesseBeenden.Text = "Vor dem Energiesparen beenden (; getrennt):"
        '
        'ProzesseBeenden
        '
        Me.ProzesseBeenden.Location = New System.Drawing.Point(12, 236)
        Me.ProzesseBeenden.Name = "ProzesseBeenden"
        Me.ProzesseBeenden.Size = New System.Drawing.Size(300, 20)
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(156, 268)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 25)
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(237, 268)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'Einstellungen
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(324, 305)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LabelWochentage, Me.Wochentage, Me.LabelProzesse, Me.Prozesse, Me.LabelProzesseBeenden, Me.ProzesseBeenden, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Einstellungen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ShutDown - Einstellungen"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents LabelWochentage As System.Windows.Forms.Label
    Friend WithEvents Wochentage As System.Windows.Forms.CheckedListBox
    Friend WithEvents LabelProzesse As System.Windows.Forms.Label
    Friend WithEvents Prozesse As System.Windows.Forms.TextBox
    Friend WithEvents LabelProzesseBeenden As System.Windows.Forms.Label
    Friend WithEvents ProzesseBeenden As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
