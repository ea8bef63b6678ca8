<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Projekt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Projekt))
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.Synchrontyp1 = New System.Windows.Forms.RadioButton
        Me.Synchrontyp2 = New System.Windows.Forms.RadioButton
        Me.Synchrontyp3 = New System.Windows.Forms.RadioButton
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ProjektName = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Synchrontyp5 = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Synchrontyp4 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.HelpProvider2 = New System.Windows.Forms.HelpProvider
        Me.HelpProvider3 = New System.Windows.Forms.HelpProvider
        Me.HelpProvider4 = New System.Windows.Forms.HelpProvider
        Me.HelpProvider5 = New System.Windows.Forms.HelpProvider
        Me.HelpProvider6 = New System.Windows.Forms.HelpProvider
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOk
        '
        Me.ButtonOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonOk.Enabled = False
        Me.ButtonOk.Location = New System.Drawing.Point(445, 7)
        Me.ButtonOk.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(89, 28)
        Me.ButtonOk.TabIndex = 6
        Me.ButtonOk.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(543, 7)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(89, 28)
        Me.ButtonCancel.TabIndex = 7
        Me.ButtonCancel.Text = "Abbrechen"
        '
        'Synchrontyp1
        '
        Me.Synchrontyp1.AutoSize = True
        Me.Synchrontyp1.Checked = True
        Me.Synchrontyp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Synchrontyp1.Location = New System.Drawing.Point(43, 28)
        Me.Synchrontyp1.Margin = New System.Windows.Forms.Padding(4)
        Me.Synchrontyp1.Name = "Synchrontyp1"
        Me.HelpProvider2.SetShowHelp(Me.Synchrontyp1, True)
        Me.Synchrontyp1.Size = New System.Drawing.Size(242, 21)
        Me.Synchrontyp1.TabIndex = 3
        Me.Synchrontyp1.TabStop = True
        Me.Synchrontyp1.Text = "Links-Rechts-Synchronisation"
        Me.Synchrontyp1.UseVisualStyleBackColor = True
        '
        'Synchrontyp2
        '
        Me.Synchrontyp2.AutoSize = True
        Me.Synchrontyp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Synchrontyp2.Location = New System.Drawing.Point(43, 112)
        Me.Synchrontyp2.Margin = New System.Windows.Forms.Padding(4)
        Me.Synchrontyp2.Name = "Synchrontyp2"
        Me.HelpProvider2.SetShowHelp(Me.Synchrontyp2, False)
        Me.HelpProvider3.SetShowHelp(Me.Synchrontyp2, True)
        Me.Synchrontyp2.Size = New System.Drawing.Size(252, 21)
        Me.Synchrontyp2.TabIndex = 4
        Me.Synchrontyp2.Text = "Backup (einseitige Spiegelung)"
        Me.Synchrontyp2.UseVisualStyleBackColor = True
        '
        'Synchrontyp3
        '
        Me.Synchrontyp3.AutoSize = True
        Me.Synchrontyp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Synchrontyp3.Location = New System.Drawing.Point(43, 258)
        Me.Synchrontyp3.Margin = New System.Windows.Forms.Padding(4)
        Me.Synchrontyp3.Name = "Synchrontyp3"
        Me.HelpProvider4.SetShowHelp(Me.Synchrontyp3, True)
        Me.Synchrontyp3.Size = New System.Drawing.Size(120, 21)
        Me.Synchrontyp3.TabIndex = 5
        Me.Synchrontyp3.Text = "FTP-Uploads"
        Me.Synchrontyp3.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(8, 112)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.HelpProvider3.SetShowHelp(Me.PictureBox3, True)
        Me.PictureBox3.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 28)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.HelpProvider3.SetShowHelp(Me.PictureBox2, False)
        Me.HelpProvider2.SetShowHelp(Me.PictureBox2, True)
        Me.HelpProvider1.SetShowHelp(Me.PictureBox2, False)
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 255)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider4.SetShowHelp(Me.PictureBox1, True)
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(64, 57)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.HelpProvider2.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(539, 63)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Bidirektional - Links-Rechts-Synchronisation - erkennt und übernimmt Änderungen i" & _
            "m Quell- und Zielordner (Synchronisation zwischen PC und Laptop, Netzwerken, Fest" & _
            "platten oder externen Datenträgern)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(64, 140)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.HelpProvider3.SetShowHelp(Me.Label2, True)
        Me.HelpProvider4.SetShowHelp(Me.Label2, False)
        Me.Label2.Size = New System.Drawing.Size(539, 54)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Einseitige Synchronisation - Spiegelung von Links nach Rechts, wobei Änderungen i" & _
            "m Zielordner ignoriert werden. (Übertragen/Sichern/Verteilen)"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(64, 283)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.HelpProvider2.SetShowHelp(Me.Label3, False)
        Me.HelpProvider4.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(539, 58)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 27)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(49, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Name:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProjektName
        '
        Me.ProjektName.Location = New System.Drawing.Point(68, 23)
        Me.ProjektName.Margin = New System.Windows.Forms.Padding(4)
        Me.ProjektName.Name = "ProjektName"
        Me.HelpProvider1.SetShowHelp(Me.ProjektName, True)
        Me.ProjektName.Size = New System.Drawing.Size(533, 23)
        Me.ProjektName.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.PictureBox5)
        Me.GroupBox1.Controls.Add(Me.Synchrontyp5)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.PictureBox4)
        Me.GroupBox1.Controls.Add(Me.Synchrontyp4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Controls.Add(Me.Synchrontyp1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Synchrontyp2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Synchrontyp3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(7, 59)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, True)
        Me.GroupBox1.Size = New System.Drawing.Size(625, 446)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Projekttyp"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(64, 369)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.HelpProvider2.SetShowHelp(Me.Label6, False)
        Me.HelpProvider6.SetShowHelp(Me.Label6, True)
        Me.HelpProvider4.SetShowHelp(Me.Label6, False)
        Me.Label6.Size = New System.Drawing.Size(539, 58)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(8, 341)
        Me.PictureBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox5.Name = "PictureBox5"
        Me.HelpProvider6.SetShowHelp(Me.PictureBox5, True)
        Me.HelpProvider4.SetShowHelp(Me.PictureBox5, False)
        Me.PictureBox5.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 10
        Me.PictureBox5.TabStop = False
        '
        'Synchrontyp5
        '
        Me.Synchrontyp5.AutoSize = True
        Me.Synchrontyp5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Synchrontyp5.Location = New System.Drawing.Point(43, 345)
        Me.Synchrontyp5.Margin = New System.Windows.Forms.Padding(4)
        Me.Synchrontyp5.Name = "Synchrontyp5"
        Me.HelpProvider5.SetShowHelp(Me.Synchrontyp5, False)
        Me.HelpProvider6.SetShowHelp(Me.Synchrontyp5, True)
        Me.HelpProvider4.SetShowHelp(Me.Synchrontyp5, False)
        Me.Synchrontyp5.Size = New System.Drawing.Size(139, 21)
        Me.Synchrontyp5.TabIndex = 11
        Me.Synchrontyp5.Text = "FTP-Downloads"
        Me.Synchrontyp5.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(64, 210)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.HelpProvider2.SetShowHelp(Me.Label5, False)
        Me.HelpProvider5.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(539, 44)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Bidirektional - Links-Rechts-Synchronisation zwischen einem lokalen Rechner und e" & _
            "inem FTP-Server - erkennt und übernimmt Änderungen im Quell- und Zielordner" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(8, 183)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox4.Name = "PictureBox4"
        Me.HelpProvider5.SetShowHelp(Me.PictureBox4, True)
        Me.HelpProvider4.SetShowHelp(Me.PictureBox4, False)
        Me.PictureBox4.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 7
        Me.PictureBox4.TabStop = False
        '
        'Synchrontyp4
        '
        Me.Synchrontyp4.AutoSize = True
        Me.Synchrontyp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Synchrontyp4.Location = New System.Drawing.Point(43, 186)
        Me.Synchrontyp4.Margin = New System.Windows.Forms.Padding(4)
        Me.Synchrontyp4.Name = "Synchrontyp4"
        Me.HelpProvider5.SetShowHelp(Me.Synchrontyp4, True)
        Me.HelpProvider4.SetShowHelp(Me.Synchrontyp4, False)
        Me.Synchrontyp4.Size = New System.Drawing.Size(277, 21)
        Me.Synchrontyp4.TabIndex = 8
        Me.Synchrontyp4.Text = "FTP-Links-Rechts-Synchronisation"
        Me.Synchrontyp4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ProjektName)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(7, 0)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, True)
        Me.GroupBox2.Size = New System.Drawing.Size(625, 59)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.FileLogger.My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 511)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(639, 44)
        Me.Panel1.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(7, 0, 7, 6)
        Me.Panel2.Size = New System.Drawing.Size(639, 511)
        Me.Panel2.TabIndex = 11
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "https://www.help.example/Programmfunktionen/Projekt.htm"
        '
        'HelpProvider2
        '
        Me.HelpProvider2.HelpNamespace = "https://www.help.example/Hauptfunktionen/Links_Rechts_Synchronisation.htm"
        '
        'HelpProvider3
        '
        Me.HelpProvider3.HelpNamespace = "https://www.help.example/Hauptfunktionen/einseitige_Spiegelung.htm"
        '
        'HelpProvider4
        '
        Me.HelpProvider4.HelpNamespace = "https://www.help.example/Hauptfunktionen/FTP_Upload.htm"
        '
        'HelpProvider5
        '
        Me.HelpProvider5.HelpNamespace = "https://www.help.example/Hauptfunktionen/FTP_Synchronisation.htm"
        '
        'HelpProvider6
        '
        Me.HelpProvider6.HelpNamespace = "https://www.help.example/Hauptfunktionen/FTP_Download.htm"
        '
        'Projekt
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(639, 555)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Projekt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Projekt"
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Synchrontyp1 As System.Windows.Forms.RadioButton
    Friend WithEvents Synchrontyp2 As System.Windows.Forms.RadioButton
    Friend WithEvents Synchrontyp3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProjektName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents HelpProvider2 As System.Windows.Forms.HelpProvider
    Friend WithEvents HelpProvider3 As System.Windows.Forms.HelpProvider
    Friend WithEvents HelpProvider4 As System.Windows.Forms.HelpProvider
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Synchrontyp4 As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider5 As System.Windows.Forms.HelpProvider
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Synchrontyp5 As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider6 As System.Windows.Forms.HelpProvider
End Class
