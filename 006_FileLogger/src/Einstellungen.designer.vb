<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Einstellungen
    Inherits System.Windows.Forms.Form

    'Für Einstellungen überschreibt das Formular den Löschvorgang.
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
    'Sie kann mit dem Windows Form-Designer geändert werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Einstellungen))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DifferenzSekunden = New System.Windows.Forms.NumericUpDown()
        Me.DifferenzStunden = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MyLöscheInPapierkorb = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PanelUpdate = New System.Windows.Forms.Panel()
        Me.OpenUpdateOrdnerLokal = New System.Windows.Forms.Button()
        Me.UpdateOrdnerLokal = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LöscheLogfiles = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyVorÜberschreibeInPapierkorb = New System.Windows.Forms.CheckBox()
        Me.MessageSystrayAutostart = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.RecyclerIgnorieren = New System.Windows.Forms.CheckBox()
        Me.SystemVolumeInformationIgnorieren = New System.Windows.Forms.CheckBox()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.HelpProvider2 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DifferenzSekunden, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.PanelUpdate.SuspendLayout()
        CType(Me.LöscheLogfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(343, 9)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(440, 9)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.DifferenzSekunden)
        Me.GroupBox6.Controls.Add(Me.DifferenzStunden)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Location = New System.Drawing.Point(4, 64)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider2.SetShowHelp(Me.GroupBox6, True)
        Me.HelpProvider1.SetShowHelp(Me.GroupBox6, False)
        Me.GroupBox6.Size = New System.Drawing.Size(497, 97)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "wenn die Dateigröße identisch ist"
        '
        'DifferenzSekunden
        '
        Me.DifferenzSekunden.Location = New System.Drawing.Point(8, 58)
        Me.DifferenzSekunden.Margin = New System.Windows.Forms.Padding(4)
        Me.DifferenzSekunden.Name = "DifferenzSekunden"
        Me.HelpProvider2.SetShowHelp(Me.DifferenzSekunden, True)
        Me.DifferenzSekunden.Size = New System.Drawing.Size(71, 23)
        Me.DifferenzSekunden.TabIndex = 6
        Me.DifferenzSekunden.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DifferenzSekunden.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'DifferenzStunden
        '
        Me.DifferenzStunden.AutoSize = True
        Me.DifferenzStunden.Checked = True
        Me.DifferenzStunden.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DifferenzStunden.Location = New System.Drawing.Point(8, 30)
        Me.DifferenzStunden.Margin = New System.Windows.Forms.Padding(4)
        Me.DifferenzStunden.Name = "DifferenzStunden"
        Me.HelpProvider2.SetShowHelp(Me.DifferenzStunden, True)
        Me.DifferenzStunden.Size = New System.Drawing.Size(400, 21)
        Me.DifferenzStunden.TabIndex = 5
        Me.DifferenzStunden.Text = "1-Stunden-Unterschiede ignorieren (Sommerzeit-Differenz)"
        Me.DifferenzStunden.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(87, 60)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.HelpProvider2.SetShowHelp(Me.Label12, True)
        Me.Label12.Size = New System.Drawing.Size(363, 17)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Sekunden-Unterschied ignorieren (NTFS/FAT-Differenz)"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MyLöscheInPapierkorb
        '
        Me.MyLöscheInPapierkorb.AutoSize = True
        Me.MyLöscheInPapierkorb.Location = New System.Drawing.Point(8, 7)
        Me.MyLöscheInPapierkorb.Margin = New System.Windows.Forms.Padding(4)
        Me.MyLöscheInPapierkorb.Name = "MyLöscheInPapierkorb"
        Me.HelpProvider1.SetShowHelp(Me.MyLöscheInPapierkorb, True)
        Me.MyLöscheInPapierkorb.Size = New System.Drawing.Size(369, 21)
        Me.MyLöscheInPapierkorb.TabIndex = 7
        Me.MyLöscheInPapierkorb.Text = "Windows-Papierkorb für gelöschte Dateien verwenden"
        Me.MyLöscheInPapierkorb.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.FileLogger.My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Controls.Add(Me.OK_Button)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 208)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(537, 44)
        Me.Panel1.TabIndex = 8
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ImageList = Me.ImageList
        Me.TabControl1.Location = New System.Drawing.Point(7, 6)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(523, 196)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PanelUpdate)
        Me.TabPage1.Controls.Add(Me.LöscheLogfiles)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.MyVorÜberschreibeInPapierkorb)
        Me.TabPage1.Controls.Add(Me.MessageSystrayAutostart)
        Me.TabPage1.Controls.Add(Me.MyLöscheInPapierkorb)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, True)
        Me.TabPage1.Size = New System.Drawing.Size(515, 167)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Allgemein"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PanelUpdate
        '
        Me.PanelUpdate.Controls.Add(Me.OpenUpdateOrdnerLokal)
        Me.PanelUpdate.Controls.Add(Me.UpdateOrdnerLokal)
        Me.PanelUpdate.Controls.Add(Me.Label11)
        Me.PanelUpdate.Location = New System.Drawing.Point(-1, 124)
        Me.PanelUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelUpdate.Name = "PanelUpdate"
        Me.PanelUpdate.Size = New System.Drawing.Size(607, 31)
        Me.PanelUpdate.TabIndex = 12
        '
        'OpenUpdateOrdnerLokal
        '
        Me.OpenUpdateOrdnerLokal.BackColor = System.Drawing.Color.White
        Me.OpenUpdateOrdnerLokal.Image = CType(resources.GetObject("OpenUpdateOrdnerLokal.Image"), System.Drawing.Image)
        Me.OpenUpdateOrdnerLokal.Location = New System.Drawing.Point(471, 0)
        Me.OpenUpdateOrdnerLokal.Margin = New System.Windows.Forms.Padding(4)
        Me.OpenUpdateOrdnerLokal.Name = "OpenUpdateOrdnerLokal"
        Me.HelpProvider1.SetShowHelp(Me.OpenUpdateOrdnerLokal, True)
        Me.OpenUpdateOrdnerLokal.Size = New System.Drawing.Size(36, 28)
        Me.OpenUpdateOrdnerLokal.TabIndex = 45
        Me.OpenUpdateOrdnerLokal.TabStop = False
        Me.OpenUpdateOrdnerLokal.UseVisualStyleBackColor = False
        '
        'UpdateOrdnerLokal
        '
        Me.UpdateOrdnerLokal.Location = New System.Drawing.Point(147, 2)
        Me.UpdateOrdnerLokal.Margin = New System.Windows.Forms.Padding(4)
        Me.UpdateOrdnerLokal.Name = "UpdateOrdnerLokal"
        Me.UpdateOrdnerLokal.Size = New System.Drawing.Size(315, 23)
        Me.UpdateOrdnerLokal.TabIndex = 44
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 7)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(134, 17)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "LiveUpdate-Ordner:"
        '
        'LöscheLogfiles
        '
        Me.LöscheLogfiles.Location = New System.Drawing.Point(76, 92)
        Me.LöscheLogfiles.Margin = New System.Windows.Forms.Padding(4)
        Me.LöscheLogfiles.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.LöscheLogfiles.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LöscheLogfiles.Name = "LöscheLogfiles"
        Me.HelpProvider1.SetShowHelp(Me.LöscheLogfiles, True)
        Me.LöscheLogfiles.Size = New System.Drawing.Size(71, 23)
        Me.LöscheLogfiles.TabIndex = 11
        Me.LöscheLogfiles.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LöscheLogfiles.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 95)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(61, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Logfiles:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(155, 95)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Tage aufheben"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MyVorÜberschreibeInPapierkorb
        '
        Me.MyVorÜberschreibeInPapierkorb.AutoSize = True
        Me.MyVorÜberschreibeInPapierkorb.Location = New System.Drawing.Point(8, 36)
        Me.MyVorÜberschreibeInPapierkorb.Margin = New System.Windows.Forms.Padding(4)
        Me.MyVorÜberschreibeInPapierkorb.Name = "MyVorÜberschreibeInPapierkorb"
        Me.HelpProvider1.SetShowHelp(Me.MyVorÜberschreibeInPapierkorb, True)
        Me.MyVorÜberschreibeInPapierkorb.Size = New System.Drawing.Size(486, 21)
        Me.MyVorÜberschreibeInPapierkorb.TabIndex = 8
        Me.MyVorÜberschreibeInPapierkorb.Text = "Dateien vor dem Überschreiben in den Windows-Papierkorb verschieben"
        Me.MyVorÜberschreibeInPapierkorb.UseVisualStyleBackColor = True
        '
        'MessageSystrayAutostart
        '
        Me.MessageSystrayAutostart.AutoSize = True
        Me.MessageSystrayAutostart.Location = New System.Drawing.Point(8, 64)
        Me.MessageSystrayAutostart.Margin = New System.Windows.Forms.Padding(4)
        Me.MessageSystrayAutostart.Name = "MessageSystrayAutostart"
        Me.HelpProvider1.SetShowHelp(Me.MessageSystrayAutostart, True)
        Me.MessageSystrayAutostart.Size = New System.Drawing.Size(358, 21)
        Me.MessageSystrayAutostart.TabIndex = 7
        Me.MessageSystrayAutostart.Text = "prüfen ob das Programm im Schnellstart-Modus läuft"
        Me.MessageSystrayAutostart.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.RecyclerIgnorieren)
        Me.TabPage2.Controls.Add(Me.SystemVolumeInformationIgnorieren)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, False)
        Me.HelpProvider2.SetShowHelp(Me.TabPage2, True)
        Me.TabPage2.Size = New System.Drawing.Size(515, 167)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Dateivergleich"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'RecyclerIgnorieren
        '
        Me.RecyclerIgnorieren.AutoSize = True
        Me.RecyclerIgnorieren.Checked = True
        Me.RecyclerIgnorieren.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RecyclerIgnorieren.Location = New System.Drawing.Point(8, 36)
        Me.RecyclerIgnorieren.Margin = New System.Windows.Forms.Padding(4)
        Me.RecyclerIgnorieren.Name = "RecyclerIgnorieren"
        Me.HelpProvider1.SetShowHelp(Me.RecyclerIgnorieren, False)
        Me.HelpProvider2.SetShowHelp(Me.RecyclerIgnorieren, True)
        Me.RecyclerIgnorieren.Size = New System.Drawing.Size(312, 21)
        Me.RecyclerIgnorieren.TabIndex = 5
        Me.RecyclerIgnorieren.Text = "Windows-Papierkorb (RECYCLER) ignorieren"
        Me.RecyclerIgnorieren.UseVisualStyleBackColor = True
        '
        'SystemVolumeInformationIgnorieren
        '
        Me.SystemVolumeInformationIgnorieren.AutoSize = True
        Me.SystemVolumeInformationIgnorieren.Checked = True
        Me.SystemVolumeInformationIgnorieren.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SystemVolumeInformationIgnorieren.Location = New System.Drawing.Point(8, 7)
        Me.SystemVolumeInformationIgnorieren.Margin = New System.Windows.Forms.Padding(4)
        Me.SystemVolumeInformationIgnorieren.Name = "SystemVolumeInformationIgnorieren"
        Me.HelpProvider1.SetShowHelp(Me.SystemVolumeInformationIgnorieren, False)
        Me.HelpProvider2.SetShowHelp(Me.SystemVolumeInformationIgnorieren, True)
        Me.SystemVolumeInformationIgnorieren.Size = New System.Drawing.Size(276, 21)
        Me.SystemVolumeInformationIgnorieren.TabIndex = 5
        Me.SystemVolumeInformationIgnorieren.Text = """System Volume Information"" ignorieren"
        Me.SystemVolumeInformationIgnorieren.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Leerbilder(Me.ImageList, 3)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "optionen.gif")
        Me.ImageList.Images.SetKeyName(1, "vergleich.gif")
        Me.ImageList.Images.SetKeyName(2, "wartung.gif")
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel2.Size = New System.Drawing.Size(537, 208)
        Me.Panel2.TabIndex = 10
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "https://www.helpsite.example/Programmfunktionen/allgemeine_Programmeinstellungen.htm"
        '
        'HelpProvider2
        '
        Me.HelpProvider2.HelpNamespace = "https://www.helpsite.example/Programmfunktionen/Programmeinstellungen_Dateivergleich." & _
            "htm"
        '
        'Einstellungen
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(537, 252)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Einstellungen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einstellungen"
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.DifferenzSekunden, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.PanelUpdate.ResumeLayout(False)
        Me.PanelUpdate.PerformLayout()
        CType(Me.LöscheLogfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents DifferenzSekunden As System.Windows.Forms.NumericUpDown
    Friend WithEvents DifferenzStunden As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MyLöscheInPapierkorb As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MessageSystrayAutostart As System.Windows.Forms.CheckBox
    Friend WithEvents MyVorÜberschreibeInPapierkorb As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents RecyclerIgnorieren As System.Windows.Forms.CheckBox
    Friend WithEvents SystemVolumeInformationIgnorieren As System.Windows.Forms.CheckBox
    Friend WithEvents LöscheLogfiles As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider2 As System.Windows.Forms.HelpProvider
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PanelUpdate As System.Windows.Forms.Panel
    Friend WithEvents UpdateOrdnerLokal As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents OpenUpdateOrdnerLokal As System.Windows.Forms.Button
End Class
