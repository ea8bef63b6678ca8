<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShutDown
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShutDown))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelEinstellungen = New System.Windows.Forms.Label()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Meldung = New System.Windows.Forms.Label()
        Me.CMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMAbmelden = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMEnergiesparen = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMHerunterfahren = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMNeustart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HauptTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProzessTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Panel1.SuspendLayout()
        Me.CMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.ShutDown.My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.LabelEinstellungen)
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 91)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(291, 45)
        Me.Panel1.TabIndex = 2
        '
        'LabelEinstellungen
        '
        Me.LabelEinstellungen.AutoSize = True
        Me.LabelEinstellungen.BackColor = System.Drawing.Color.Transparent
        Me.LabelEinstellungen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEinstellungen.ForeColor = System.Drawing.Color.Black
        Me.LabelEinstellungen.Image = Global.ShutDown.My.Resources.Resources.Menu
        Me.LabelEinstellungen.Location = New System.Drawing.Point(12, 11)
        Me.LabelEinstellungen.Name = "LabelEinstellungen"
        Me.LabelEinstellungen.Size = New System.Drawing.Size(19, 20)
        Me.LabelEinstellungen.TabIndex = 3
        Me.LabelEinstellungen.Text = "  "
        Me.LabelEinstellungen.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.LabelEinstellungen, "Klick für Optionen")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(191, 7)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Text = "Abbrechen"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Meldung
        '
        Me.Meldung.ContextMenuStrip = Me.CMenu
        Me.Meldung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Meldung.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Meldung.ForeColor = System.Drawing.Color.Red
        Me.Meldung.Location = New System.Drawing.Point(0, 0)
        Me.Meldung.Name = "Meldung"
        Me.Meldung.Size = New System.Drawing.Size(291, 91)
        Me.Meldung.TabIndex = 38
        Me.Meldung.Text = "..."
        Me.Meldung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CMenu
        '
        Me.CMenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMAbmelden, Me.CMEnergiesparen, Me.CMHerunterfahren, Me.CMNeustart, Me.ToolStripMenuItem1, Me.BeendenToolStripMenuItem})
        Me.CMenu.Name = "ContextMenu"
        Me.CMenu.Size = New System.Drawing.Size(164, 160)
        '
        'CMAbmelden
        '
        Me.CMAbmelden.Image = Global.ShutDown.My.Resources.Resources.abmelden
        Me.CMAbmelden.Name = "CMAbmelden"
        Me.CMAbmelden.Size = New System.Drawing.Size(163, 30)
        Me.CMAbmelden.Tag = "0"
        Me.CMAbmelden.Text = "Abmelden"
        '
        'CMEnergiesparen
        '
        Me.CMEnergiesparen.Image = Global.ShutDown.My.Resources.Resources.Energiesparen
        Me.CMEnergiesparen.Name = "CMEnergiesparen"
        Me.CMEnergiesparen.Size = New System.Drawing.Size(163, 30)
        Me.CMEnergiesparen.Tag = "99"
        Me.CMEnergiesparen.Text = "Energie sparen"
        '
        'CMHerunterfahren
        '
        Me.CMHerunterfahren.Image = Global.ShutDown.My.Resources.Resources.Herunterfahren
        Me.CMHerunterfahren.Name = "CMHerunterfahren"
        Me.CMHerunterfahren.Size = New System.Drawing.Size(163, 30)
        Me.CMHerunterfahren.Tag = "1"
        Me.CMHerunterfahren.Text = "Herunterfahren"
        '
        'CMNeustart
        '
        Me.CMNeustart.Image = Global.ShutDown.My.Resources.Resources.Neustart
        Me.CMNeustart.Name = "CMNeustart"
        Me.CMNeustart.Size = New System.Drawing.Size(163, 30)
        Me.CMNeustart.Tag = "2"
        Me.CMNeustart.Text = "Neustart"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(160, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Image = Global.ShutDown.My.Resources.Resources.Beenden
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(163, 30)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'HauptTimer
        '
        Me.HauptTimer.Interval = 1
        '
        'ProzessTimer
        '
        Me.ProzessTimer.Interval = 5000
        '
        'NotifyIcon
        '
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Aktion beenden"
        Me.NotifyIcon.Visible = True
        '
        'ShutDown
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(291, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.Meldung)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShutDown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.CMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Meldung As System.Windows.Forms.Label
    Friend WithEvents HauptTimer As System.Windows.Forms.Timer
    Friend WithEvents CMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMAbmelden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMEnergiesparen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMHerunterfahren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMNeustart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents LabelEinstellungen As System.Windows.Forms.Label
    Friend WithEvents ProzessTimer As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
End Class
