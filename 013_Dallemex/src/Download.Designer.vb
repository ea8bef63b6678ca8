<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Download
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Download))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Fehlermeldungen = New System.Windows.Forms.CheckBox
        Me.ButtonAbbrechen = New System.Windows.Forms.Button
        Me.Quelle = New System.Windows.Forms.Label
        Me.Ziel = New System.Windows.Forms.Label
        Me.Zeit = New System.Windows.Forms.Label
        Me.Rate = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 16)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(512, 16)
        Me.ProgressBar1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.Fehlermeldungen)
        Me.Panel1.Controls.Add(Me.ButtonAbbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 146)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 48)
        Me.Panel1.TabIndex = 40
        '
        'Fehlermeldungen
        '
        Me.Fehlermeldungen.AutoSize = True
        Me.Fehlermeldungen.BackColor = System.Drawing.Color.Transparent
        Me.Fehlermeldungen.Checked = True
        Me.Fehlermeldungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Fehlermeldungen.Location = New System.Drawing.Point(192, 16)
        Me.Fehlermeldungen.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Fehlermeldungen.Name = "Fehlermeldungen"
        Me.Fehlermeldungen.Size = New System.Drawing.Size(137, 21)
        Me.Fehlermeldungen.TabIndex = 44
        Me.Fehlermeldungen.Text = "Fehlermeldungen"
        Me.Fehlermeldungen.UseVisualStyleBackColor = False
        Me.Fehlermeldungen.Visible = False
        '
        'ButtonAbbrechen
        '
        Me.ButtonAbbrechen.BackColor = System.Drawing.Color.White
        Me.ButtonAbbrechen.Location = New System.Drawing.Point(416, 7)
        Me.ButtonAbbrechen.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.ButtonAbbrechen.Name = "ButtonAbbrechen"
        Me.ButtonAbbrechen.Size = New System.Drawing.Size(104, 32)
        Me.ButtonAbbrechen.TabIndex = 1
        Me.ButtonAbbrechen.Text = "Abbrechen"
        Me.ButtonAbbrechen.UseVisualStyleBackColor = False
        '
        'Quelle
        '
        Me.Quelle.AutoEllipsis = True
        Me.Quelle.BackColor = System.Drawing.Color.Transparent
        Me.Quelle.Location = New System.Drawing.Point(84, 39)
        Me.Quelle.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Quelle.Name = "Quelle"
        Me.Quelle.Size = New System.Drawing.Size(436, 25)
        Me.Quelle.TabIndex = 42
        Me.Quelle.Text = "Quelle"
        Me.Quelle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ziel
        '
        Me.Ziel.AutoEllipsis = True
        Me.Ziel.BackColor = System.Drawing.Color.Transparent
        Me.Ziel.Location = New System.Drawing.Point(84, 64)
        Me.Ziel.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Ziel.Name = "Ziel"
        Me.Ziel.Size = New System.Drawing.Size(436, 25)
        Me.Ziel.TabIndex = 42
        Me.Ziel.Text = "Ziel"
        Me.Ziel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Zeit
        '
        Me.Zeit.AutoEllipsis = True
        Me.Zeit.BackColor = System.Drawing.Color.Transparent
        Me.Zeit.Location = New System.Drawing.Point(84, 114)
        Me.Zeit.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Zeit.Name = "Zeit"
        Me.Zeit.Size = New System.Drawing.Size(436, 25)
        Me.Zeit.TabIndex = 42
        Me.Zeit.Text = "Zeit"
        Me.Zeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Rate
        '
        Me.Rate.AutoEllipsis = True
        Me.Rate.BackColor = System.Drawing.Color.Transparent
        Me.Rate.Location = New System.Drawing.Point(84, 89)
        Me.Rate.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Rate.Name = "Rate"
        Me.Rate.Size = New System.Drawing.Size(436, 25)
        Me.Rate.TabIndex = 42
        Me.Rate.Text = "Rate"
        Me.Rate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 43)
        Me.Label1.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 17)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Quelle:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 68)
        Me.Label2.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 17)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Ziel:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 118)
        Me.Label3.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "geschätzt:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 93)
        Me.Label4.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 17)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Rate:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Download
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(528, 194)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Rate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Zeit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Ziel)
        Me.Controls.Add(Me.Quelle)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Download"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Quelle As System.Windows.Forms.Label
    Friend WithEvents Ziel As System.Windows.Forms.Label
    Friend WithEvents Zeit As System.Windows.Forms.Label
    Friend WithEvents Rate As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonAbbrechen As System.Windows.Forms.Button
    Friend WithEvents Fehlermeldungen As System.Windows.Forms.CheckBox
End Class
