<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCopy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FCopy))
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Shutdown = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelDateiAktion = New System.Windows.Forms.Label()
        Me.LabelZeit = New System.Windows.Forms.Label()
        Me.LabelVerarbeitet = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelDatei = New System.Windows.Forms.Label()
        Me.LabelOrdner = New System.Windows.Forms.Label()
        Me.TimerFtpLogin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelOrdnerZiel = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.StatusBarPanel = New System.Windows.Forms.GroupBox()
        Me.StatusBar = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SecureFTPConnection = New EnterpriseDT.Net.Ftp.SecureFTPConnection(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.StatusBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(394, 7)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.Shutdown)
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 162)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 44)
        Me.Panel1.TabIndex = 9
        '
        'Shutdown
        '
        Me.Shutdown.AutoSize = True
        Me.Shutdown.BackColor = System.Drawing.Color.Transparent
        Me.Shutdown.Location = New System.Drawing.Point(16, 12)
        Me.Shutdown.Margin = New System.Windows.Forms.Padding(4)
        Me.Shutdown.Name = "Shutdown"
        Me.Shutdown.Size = New System.Drawing.Size(301, 21)
        Me.Shutdown.TabIndex = 26
        Me.Shutdown.Text = "nach Synchronisation Rechner ausschalten"
        Me.Shutdown.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoEllipsis = True
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 103)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 15)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Zeit:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoEllipsis = True
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 81)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 15)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "verarbeitet:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDateiAktion
        '
        Me.LabelDateiAktion.AutoEllipsis = True
        Me.LabelDateiAktion.AutoSize = True
        Me.LabelDateiAktion.BackColor = System.Drawing.Color.Transparent
        Me.LabelDateiAktion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateiAktion.Location = New System.Drawing.Point(11, 37)
        Me.LabelDateiAktion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDateiAktion.Name = "LabelDateiAktion"
        Me.LabelDateiAktion.Size = New System.Drawing.Size(77, 15)
        Me.LabelDateiAktion.TabIndex = 25
        Me.LabelDateiAktion.Text = "Zielordner:"
        Me.LabelDateiAktion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelZeit
        '
        Me.LabelZeit.AutoEllipsis = True
        Me.LabelZeit.BackColor = System.Drawing.Color.Transparent
        Me.LabelZeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZeit.Location = New System.Drawing.Point(109, 103)
        Me.LabelZeit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelZeit.Name = "LabelZeit"
        Me.LabelZeit.Size = New System.Drawing.Size(363, 17)
        Me.LabelZeit.TabIndex = 21
        Me.LabelZeit.Text = "..."
        Me.LabelZeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVerarbeitet
        '
        Me.LabelVerarbeitet.AutoEllipsis = True
        Me.LabelVerarbeitet.BackColor = System.Drawing.Color.Transparent
        Me.LabelVerarbeitet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVerarbeitet.Location = New System.Drawing.Point(109, 81)
        Me.LabelVerarbeitet.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelVerarbeitet.Name = "LabelVerarbeitet"
        Me.LabelVerarbeitet.Size = New System.Drawing.Size(363, 17)
        Me.LabelVerarbeitet.TabIndex = 18
        Me.LabelVerarbeitet.Text = "..."
        Me.LabelVerarbeitet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 15)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 15)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Quellordner:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDatei
        '
        Me.LabelDatei.AutoEllipsis = True
        Me.LabelDatei.BackColor = System.Drawing.Color.Transparent
        Me.LabelDatei.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDatei.Location = New System.Drawing.Point(109, 59)
        Me.LabelDatei.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDatei.Name = "LabelDatei"
        Me.LabelDatei.Size = New System.Drawing.Size(363, 17)
        Me.LabelDatei.TabIndex = 19
        Me.LabelDatei.Text = "..."
        Me.LabelDatei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelOrdner
        '
        Me.LabelOrdner.AutoEllipsis = True
        Me.LabelOrdner.BackColor = System.Drawing.Color.Transparent
        Me.LabelOrdner.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrdner.Location = New System.Drawing.Point(109, 14)
        Me.LabelOrdner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelOrdner.Name = "LabelOrdner"
        Me.LabelOrdner.Size = New System.Drawing.Size(363, 17)
        Me.LabelOrdner.TabIndex = 20
        Me.LabelOrdner.Text = "..."
        Me.LabelOrdner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimerFtpLogin
        '
        Me.TimerFtpLogin.Interval = 3000
        '
        'LabelOrdnerZiel
        '
        Me.LabelOrdnerZiel.AutoEllipsis = True
        Me.LabelOrdnerZiel.BackColor = System.Drawing.Color.Transparent
        Me.LabelOrdnerZiel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrdnerZiel.Location = New System.Drawing.Point(109, 37)
        Me.LabelOrdnerZiel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelOrdnerZiel.Name = "LabelOrdnerZiel"
        Me.LabelOrdnerZiel.Size = New System.Drawing.Size(363, 17)
        Me.LabelOrdnerZiel.TabIndex = 19
        Me.LabelOrdnerZiel.Text = "..."
        Me.LabelOrdnerZiel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.StatusBarPanel)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.LabelVerarbeitet)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.LabelDatei)
        Me.Panel3.Controls.Add(Me.LabelOrdnerZiel)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.LabelZeit)
        Me.Panel3.Controls.Add(Me.LabelOrdner)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.LabelDateiAktion)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel3.Size = New System.Drawing.Size(485, 162)
        Me.Panel3.TabIndex = 28
        '
        'StatusBarPanel
        '
        Me.StatusBarPanel.Controls.Add(Me.StatusBar)
        Me.StatusBarPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBarPanel.Location = New System.Drawing.Point(7, 123)
        Me.StatusBarPanel.Name = "StatusBarPanel"
        Me.StatusBarPanel.Size = New System.Drawing.Size(471, 33)
        Me.StatusBarPanel.TabIndex = 26
        Me.StatusBarPanel.TabStop = False
        '
        'StatusBar
        '
        Me.StatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar.ForeColor = System.Drawing.Color.White
        Me.StatusBar.Image = CType(resources.GetObject("StatusBar.Image"), System.Drawing.Image)
        Me.StatusBar.Location = New System.Drawing.Point(-1, 10)
        Me.StatusBar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(472, 20)
        Me.StatusBar.TabIndex = 47
        Me.StatusBar.Text = "100%"
        Me.StatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 59)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 15)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Datei:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecureFTPConnection
        '
        Me.SecureFTPConnection.DefaultSyncRules.FilterCallback = Nothing
        Me.SecureFTPConnection.LicenseKey = "YOUR-LICENSE-KEY"
        Me.SecureFTPConnection.LicenseOwner = "Example-Owner"
        Me.SecureFTPConnection.ParentControl = Me
        '
        'FCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Verlauf
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(485, 206)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCopy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FileCopy"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.StatusBarPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelDateiAktion As System.Windows.Forms.Label
    Friend WithEvents LabelZeit As System.Windows.Forms.Label
    Friend WithEvents LabelVerarbeitet As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDatei As System.Windows.Forms.Label
    Friend WithEvents LabelOrdner As System.Windows.Forms.Label
    Friend WithEvents TimerFtpLogin As System.Windows.Forms.Timer
    Friend WithEvents Shutdown As System.Windows.Forms.CheckBox
    Friend WithEvents LabelOrdnerZiel As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusBarPanel As System.Windows.Forms.GroupBox
    Friend WithEvents StatusBar As System.Windows.Forms.Label
    Friend WithEvents SecureFTPConnection As EnterpriseDT.Net.Ftp.SecureFTPConnection
End Class
