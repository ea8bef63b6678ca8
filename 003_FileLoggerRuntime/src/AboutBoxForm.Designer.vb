<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBoxForm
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

    Friend WithEvents OKButton As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBoxForm))
        Me.OKButton = New System.Windows.Forms.Button
        Me.Programicon = New System.Windows.Forms.PictureBox
        Me.LabelKomponenten = New System.Windows.Forms.Label
        Me.Komponenten = New System.Windows.Forms.TextBox
        Me.Lizens = New System.Windows.Forms.Label
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelDescription = New System.Windows.Forms.Label
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        CType(Me.Programicon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(214, 351)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(100, 28)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        '
        'Programicon
        '
        Me.Programicon.BackColor = System.Drawing.Color.White
        Me.Programicon.BackgroundImage = My.Resources.Resources.Logo32
        Me.Programicon.Image = My.Resources.Resources.Logo32
        Me.Programicon.Location = New System.Drawing.Point(16, 67)
        Me.Programicon.Margin = New System.Windows.Forms.Padding(4)
        Me.Programicon.Name = "Programicon"
        Me.Programicon.Size = New System.Drawing.Size(32, 32)
        Me.Programicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Programicon.TabIndex = 1
        Me.Programicon.TabStop = False
        '
        'LabelKomponenten
        '
        Me.LabelKomponenten.AutoSize = True
        Me.LabelKomponenten.BackColor = System.Drawing.Color.White
        Me.LabelKomponenten.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelKomponenten.Location = New System.Drawing.Point(16, 166)
        Me.LabelKomponenten.Margin = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.LabelKomponenten.MaximumSize = New System.Drawing.Size(0, 21)
        Me.LabelKomponenten.Name = "LabelKomponenten"
        Me.LabelKomponenten.Size = New System.Drawing.Size(188, 17)
        Me.LabelKomponenten.TabIndex = 3
        Me.LabelKomponenten.Text = "installierte Komponenten"
        Me.LabelKomponenten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Komponenten
        '
        Me.Komponenten.BackColor = System.Drawing.Color.White
        Me.Komponenten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Komponenten.Location = New System.Drawing.Point(16, 190)
        Me.Komponenten.Margin = New System.Windows.Forms.Padding(4)
        Me.Komponenten.Multiline = True
        Me.Komponenten.Name = "Komponenten"
        Me.Komponenten.ReadOnly = True
        Me.Komponenten.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Komponenten.Size = New System.Drawing.Size(298, 143)
        Me.Komponenten.TabIndex = 4
        '
        'Lizens
        '
        Me.Lizens.AutoSize = True
        Me.Lizens.BackColor = System.Drawing.Color.Transparent
        Me.Lizens.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lizens.ForeColor = System.Drawing.Color.Black
        Me.Lizens.Location = New System.Drawing.Point(16, 357)
        Me.Lizens.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lizens.Name = "Lizens"
        Me.Lizens.Size = New System.Drawing.Size(93, 16)
        Me.Lizens.TabIndex = 2
        Me.Lizens.Text = "Registrierung"
        Me.Lizens.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.BackColor = System.Drawing.Color.Transparent
        Me.LabelCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCopyright.Location = New System.Drawing.Point(55, 138)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCopyright.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(68, 17)
        Me.LabelCopyright.TabIndex = 6
        Me.LabelCopyright.Text = "Copyright"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.BackColor = System.Drawing.Color.Transparent
        Me.LabelVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVersion.Location = New System.Drawing.Point(55, 115)
        Me.LabelVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(56, 17)
        Me.LabelVersion.TabIndex = 5
        Me.LabelVersion.Text = "Version"
        Me.LabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDescription
        '
        Me.LabelDescription.AutoSize = True
        Me.LabelDescription.BackColor = System.Drawing.Color.Transparent
        Me.LabelDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDescription.Location = New System.Drawing.Point(55, 91)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(90, 17)
        Me.LabelDescription.TabIndex = 8
        Me.LabelDescription.Text = "Description"
        Me.LabelDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.BackColor = System.Drawing.Color.White
        Me.LabelProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProductName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelProductName.Location = New System.Drawing.Point(55, 67)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(117, 20)
        Me.LabelProductName.TabIndex = 7
        Me.LabelProductName.Text = "ProductName"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox2.Image = My.Resources.Resources.Dallemex
        Me.PictureBox2.Location = New System.Drawing.Point(12, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(302, 43)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'AboutBoxForm
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.Hintergrund
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(326, 387)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LabelCopyright)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.LabelDescription)
        Me.Controls.Add(Me.LabelProductName)
        Me.Controls.Add(Me.Komponenten)
        Me.Controls.Add(Me.LabelKomponenten)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Lizens)
        Me.Controls.Add(Me.Programicon)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBoxForm"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 11)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.Programicon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Programicon As System.Windows.Forms.PictureBox
    Friend WithEvents LabelKomponenten As System.Windows.Forms.Label
    Friend WithEvents Komponenten As System.Windows.Forms.TextBox
    Friend WithEvents Lizens As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
