<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeldungForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeldungForm))
        Me.Hinweis = New System.Windows.Forms.Label
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Message = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MeldungsText = New System.Windows.Forms.Label
        Me.PanelLinks = New System.Windows.Forms.Panel
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.PanelUnten = New System.Windows.Forms.Panel
        Me.PanelJa = New System.Windows.Forms.Panel
        Me.ButtonJa = New System.Windows.Forms.Button
        Me.PanelOK = New System.Windows.Forms.Panel
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.PanelNein = New System.Windows.Forms.Panel
        Me.ButtonNein = New System.Windows.Forms.Button
        Me.PanelWiederholen = New System.Windows.Forms.Panel
        Me.ButtonWiederholen = New System.Windows.Forms.Button
        Me.PanelIgnorieren = New System.Windows.Forms.Panel
        Me.ButtonIgnorieren = New System.Windows.Forms.Button
        Me.PanelAbbrechen = New System.Windows.Forms.Panel
        Me.ButtonAbbrechen = New System.Windows.Forms.Button
        Me.Zusatzoption = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.PanelLinks.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUnten.SuspendLayout()
        Me.PanelJa.SuspendLayout()
        Me.PanelOK.SuspendLayout()
        Me.PanelNein.SuspendLayout()
        Me.PanelWiederholen.SuspendLayout()
        Me.PanelIgnorieren.SuspendLayout()
        Me.PanelAbbrechen.SuspendLayout()
        Me.SuspendLayout()
        '
        'Hinweis
        '
        Me.Hinweis.AutoSize = True
        Me.Hinweis.BackColor = System.Drawing.Color.White
        Me.Hinweis.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Hinweis.Location = New System.Drawing.Point(61, 9)
        Me.Hinweis.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Hinweis.Name = "Hinweis"
        Me.Hinweis.Size = New System.Drawing.Size(62, 16)
        Me.Hinweis.TabIndex = 1
        Me.Hinweis.Text = "Hinweis"
        Me.Hinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Hinweis.Visible = False
        '
        'ImageList
        '
        Me.ImageList.Images.AddRange(Enumerable.Repeat(CType(resources.GetObject("ImageList.Images"), System.Drawing.Image), 8).ToArray())
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "info.png")
        Me.ImageList.Images.SetKeyName(1, "frage.png")
        Me.ImageList.Images.SetKeyName(2, "warnung.png")
        Me.ImageList.Images.SetKeyName(3, "fehler.png")
        Me.ImageList.Images.SetKeyName(4, "stop.png")
        Me.ImageList.Images.SetKeyName(5, "achtung.png")
        Me.ImageList.Images.SetKeyName(6, "hand.png")
        Me.ImageList.Images.SetKeyName(7, "ok.png")
        '
        'Message
        '
        Me.Message.AutoSize = True
        Me.Message.BackColor = System.Drawing.Color.White
        Me.Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Message.Location = New System.Drawing.Point(61, 32)
        Me.Message.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Message.Name = "Message"
        Me.Message.Size = New System.Drawing.Size(60, 16)
        Me.Message.TabIndex = 1
        Me.Message.Text = "Meldung"
        Me.Message.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.MeldungsText)
        Me.Panel1.Controls.Add(Me.Message)
        Me.Panel1.Controls.Add(Me.Hinweis)
        Me.Panel1.Controls.Add(Me.PanelLinks)
        Me.Panel1.Controls.Add(Me.PanelUnten)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(773, 114)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        '
        'MeldungsText
        '
        Me.MeldungsText.BackColor = System.Drawing.Color.White
        Me.MeldungsText.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MeldungsText.Location = New System.Drawing.Point(167, 11)
        Me.MeldungsText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MeldungsText.Name = "MeldungsText"
        Me.MeldungsText.Size = New System.Drawing.Size(133, 28)
        Me.MeldungsText.TabIndex = 4
        Me.MeldungsText.Text = "Label1"
        '
        'PanelLinks
        '
        Me.PanelLinks.BackColor = System.Drawing.Color.Transparent
        Me.PanelLinks.Controls.Add(Me.PictureBox)
        Me.PanelLinks.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLinks.Location = New System.Drawing.Point(0, 0)
        Me.PanelLinks.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelLinks.Name = "PanelLinks"
        Me.PanelLinks.Size = New System.Drawing.Size(57, 70)
        Me.PanelLinks.TabIndex = 3
        '
        'PictureBox
        '
        Me.PictureBox.Image = My.Resources.Resources.info
        Me.PictureBox.Location = New System.Drawing.Point(11, 9)
        Me.PictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox.TabIndex = 3
        Me.PictureBox.TabStop = False
        '
        'PanelUnten
        '
        Me.PanelUnten.BackColor = System.Drawing.Color.Transparent
        Me.PanelUnten.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.PanelUnten.Controls.Add(Me.PanelJa)
        Me.PanelUnten.Controls.Add(Me.PanelOK)
        Me.PanelUnten.Controls.Add(Me.PanelNein)
        Me.PanelUnten.Controls.Add(Me.PanelWiederholen)
        Me.PanelUnten.Controls.Add(Me.PanelIgnorieren)
        Me.PanelUnten.Controls.Add(Me.PanelAbbrechen)
        Me.PanelUnten.Controls.Add(Me.Zusatzoption)
        Me.PanelUnten.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelUnten.Location = New System.Drawing.Point(0, 70)
        Me.PanelUnten.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelUnten.Name = "PanelUnten"
        Me.PanelUnten.Size = New System.Drawing.Size(773, 44)
        Me.PanelUnten.TabIndex = 1
        '
        'PanelJa
        '
        Me.PanelJa.BackColor = System.Drawing.Color.Transparent
        Me.PanelJa.Controls.Add(Me.ButtonJa)
        Me.PanelJa.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelJa.Location = New System.Drawing.Point(131, 0)
        Me.PanelJa.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelJa.Name = "PanelJa"
        Me.PanelJa.Size = New System.Drawing.Size(107, 44)
        Me.PanelJa.TabIndex = 12
        Me.PanelJa.Visible = False
        '
        'ButtonJa
        '
        Me.ButtonJa.BackColor = System.Drawing.Color.White
        Me.ButtonJa.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ButtonJa.Location = New System.Drawing.Point(3, 7)
        Me.ButtonJa.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonJa.Name = "ButtonJa"
        Me.ButtonJa.Size = New System.Drawing.Size(100, 28)
        Me.ButtonJa.TabIndex = 0
        Me.ButtonJa.TabStop = False
        Me.ButtonJa.Text = "&Ja"
        Me.ButtonJa.UseVisualStyleBackColor = False
        '
        'PanelOK
        '
        Me.PanelOK.BackColor = System.Drawing.Color.Transparent
        Me.PanelOK.Controls.Add(Me.ButtonOK)
        Me.PanelOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelOK.Location = New System.Drawing.Point(238, 0)
        Me.PanelOK.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelOK.Name = "PanelOK"
        Me.PanelOK.Size = New System.Drawing.Size(107, 44)
        Me.PanelOK.TabIndex = 11
        Me.PanelOK.Visible = False
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.White
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(1, 7)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(100, 28)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "&OK"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'PanelNein
        '
        Me.PanelNein.BackColor = System.Drawing.Color.Transparent
        Me.PanelNein.Controls.Add(Me.ButtonNein)
        Me.PanelNein.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelNein.Location = New System.Drawing.Point(345, 0)
        Me.PanelNein.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelNein.Name = "PanelNein"
        Me.PanelNein.Size = New System.Drawing.Size(107, 44)
        Me.PanelNein.TabIndex = 10
        Me.PanelNein.Visible = False
        '
        'ButtonNein
        '
        Me.ButtonNein.BackColor = System.Drawing.Color.White
        Me.ButtonNein.DialogResult = System.Windows.Forms.DialogResult.No
        Me.ButtonNein.Location = New System.Drawing.Point(1, 7)
        Me.ButtonNein.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonNein.Name = "ButtonNein"
        Me.ButtonNein.Size = New System.Drawing.Size(100, 28)
        Me.ButtonNein.TabIndex = 0
        Me.ButtonNein.TabStop = False
        Me.ButtonNein.Text = "&Nein"
        Me.ButtonNein.UseVisualStyleBackColor = False
        '
        'PanelWiederholen
        '
        Me.PanelWiederholen.BackColor = System.Drawing.Color.Transparent
        Me.PanelWiederholen.Controls.Add(Me.ButtonWiederholen)
        Me.PanelWiederholen.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelWiederholen.Location = New System.Drawing.Point(452, 0)
        Me.PanelWiederholen.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelWiederholen.Name = "PanelWiederholen"
        Me.PanelWiederholen.Size = New System.Drawing.Size(107, 44)
        Me.PanelWiederholen.TabIndex = 9
        Me.PanelWiederholen.Visible = False
        '
        'ButtonWiederholen
        '
        Me.ButtonWiederholen.BackColor = System.Drawing.Color.White
        Me.ButtonWiederholen.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.ButtonWiederholen.Location = New System.Drawing.Point(1, 7)
        Me.ButtonWiederholen.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonWiederholen.Name = "ButtonWiederholen"
        Me.ButtonWiederholen.Size = New System.Drawing.Size(100, 28)
        Me.ButtonWiederholen.TabIndex = 0
        Me.ButtonWiederholen.TabStop = False
        Me.ButtonWiederholen.Text = "&Wiederholen"
        Me.ButtonWiederholen.UseVisualStyleBackColor = False
        '
        'PanelIgnorieren
        '
        Me.PanelIgnorieren.BackColor = System.Drawing.Color.Transparent
        Me.PanelIgnorieren.Controls.Add(Me.ButtonIgnorieren)
        Me.PanelIgnorieren.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelIgnorieren.Location = New System.Drawing.Point(559, 0)
        Me.PanelIgnorieren.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelIgnorieren.Name = "PanelIgnorieren"
        Me.PanelIgnorieren.Size = New System.Drawing.Size(107, 44)
        Me.PanelIgnorieren.TabIndex = 8
        Me.PanelIgnorieren.Visible = False
        '
        'ButtonIgnorieren
        '
        Me.ButtonIgnorieren.BackColor = System.Drawing.Color.White
        Me.ButtonIgnorieren.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.ButtonIgnorieren.Location = New System.Drawing.Point(1, 7)
        Me.ButtonIgnorieren.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonIgnorieren.Name = "ButtonIgnorieren"
        Me.ButtonIgnorieren.Size = New System.Drawing.Size(100, 28)
        Me.ButtonIgnorieren.TabIndex = 0
        Me.ButtonIgnorieren.TabStop = False
        Me.ButtonIgnorieren.Text = "&Ignorieren"
        Me.ButtonIgnorieren.UseVisualStyleBackColor = False
        '
        'PanelAbbrechen
        '
        Me.PanelAbbrechen.BackColor = System.Drawing.Color.Transparent
        Me.PanelAbbrechen.Controls.Add(Me.ButtonAbbrechen)
        Me.PanelAbbrechen.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelAbbrechen.Location = New System.Drawing.Point(666, 0)
        Me.PanelAbbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelAbbrechen.Name = "PanelAbbrechen"
        Me.PanelAbbrechen.Size = New System.Drawing.Size(107, 44)
        Me.PanelAbbrechen.TabIndex = 7
        Me.PanelAbbrechen.Visible = False
        '
        'ButtonAbbrechen
        '
        Me.ButtonAbbrechen.BackColor = System.Drawing.Color.White
        Me.ButtonAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAbbrechen.Location = New System.Drawing.Point(1, 7)
        Me.ButtonAbbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonAbbrechen.Name = "ButtonAbbrechen"
        Me.ButtonAbbrechen.Size = New System.Drawing.Size(100, 28)
        Me.ButtonAbbrechen.TabIndex = 0
        Me.ButtonAbbrechen.TabStop = False
        Me.ButtonAbbrechen.Text = "&Abbrechen"
        Me.ButtonAbbrechen.UseVisualStyleBackColor = False
        '
        'Zusatzoption
        '
        Me.Zusatzoption.AutoSize = True
        Me.Zusatzoption.BackColor = System.Drawing.Color.Transparent
        Me.Zusatzoption.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Zusatzoption.Location = New System.Drawing.Point(7, 10)
        Me.Zusatzoption.Margin = New System.Windows.Forms.Padding(4)
        Me.Zusatzoption.Name = "Zusatzoption"
        Me.Zusatzoption.Size = New System.Drawing.Size(103, 20)
        Me.Zusatzoption.TabIndex = 3
        Me.Zusatzoption.TabStop = False
        Me.Zusatzoption.Text = "Zusatzoption"
        Me.Zusatzoption.UseVisualStyleBackColor = False
        Me.Zusatzoption.Visible = False
        '
        'MeldungForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(773, 114)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MeldungForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelLinks.ResumeLayout(False)
        Me.PanelLinks.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUnten.ResumeLayout(False)
        Me.PanelUnten.PerformLayout()
        Me.PanelJa.ResumeLayout(False)
        Me.PanelOK.ResumeLayout(False)
        Me.PanelNein.ResumeLayout(False)
        Me.PanelWiederholen.ResumeLayout(False)
        Me.PanelIgnorieren.ResumeLayout(False)
        Me.PanelAbbrechen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Hinweis As System.Windows.Forms.Label
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents Message As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelLinks As System.Windows.Forms.Panel
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PanelUnten As System.Windows.Forms.Panel
    Friend WithEvents PanelJa As System.Windows.Forms.Panel
    Friend WithEvents ButtonJa As System.Windows.Forms.Button
    Friend WithEvents PanelOK As System.Windows.Forms.Panel
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents PanelNein As System.Windows.Forms.Panel
    Friend WithEvents ButtonNein As System.Windows.Forms.Button
    Friend WithEvents PanelWiederholen As System.Windows.Forms.Panel
    Friend WithEvents ButtonWiederholen As System.Windows.Forms.Button
    Friend WithEvents PanelIgnorieren As System.Windows.Forms.Panel
    Friend WithEvents ButtonIgnorieren As System.Windows.Forms.Button
    Friend WithEvents PanelAbbrechen As System.Windows.Forms.Panel
    Friend WithEvents ButtonAbbrechen As System.Windows.Forms.Button
    Friend WithEvents Zusatzoption As System.Windows.Forms.CheckBox
    Friend WithEvents MeldungsText As System.Windows.Forms.Label

End Class
