<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FtpLesen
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FtpLesen))
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelOrdner = New System.Windows.Forms.Label
        Me.ButtonAbbrechen = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FtpOrdner = New System.Windows.Forms.ListBox
        Me.TimerFtpLogin = New System.Windows.Forms.Timer(Me.components)
        Me.SecureFTPConnection = New EnterpriseDT.Net.Ftp.SecureFTPConnection(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "gefunden:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelOrdner
        '
        Me.LabelOrdner.AutoEllipsis = True
        Me.LabelOrdner.BackColor = System.Drawing.Color.Transparent
        Me.LabelOrdner.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrdner.Location = New System.Drawing.Point(80, 11)
        Me.LabelOrdner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelOrdner.Name = "LabelOrdner"
        Me.LabelOrdner.Size = New System.Drawing.Size(464, 18)
        Me.LabelOrdner.TabIndex = 2
        Me.LabelOrdner.Text = "..."
        Me.LabelOrdner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonAbbrechen
        '
        Me.ButtonAbbrechen.BackColor = System.Drawing.Color.White
        Me.ButtonAbbrechen.Location = New System.Drawing.Point(445, 7)
        Me.ButtonAbbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonAbbrechen.Name = "ButtonAbbrechen"
        Me.ButtonAbbrechen.Size = New System.Drawing.Size(100, 28)
        Me.ButtonAbbrechen.TabIndex = 4
        Me.ButtonAbbrechen.Text = "Abbrechen"
        Me.ButtonAbbrechen.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.FtpOrdner)
        Me.Panel1.Controls.Add(Me.ButtonAbbrechen)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 42)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(553, 44)
        Me.Panel1.TabIndex = 5
        '
        'FtpOrdner
        '
        Me.FtpOrdner.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FtpOrdner.FormattingEnabled = True
        Me.FtpOrdner.ItemHeight = 15
        Me.FtpOrdner.Location = New System.Drawing.Point(7, 7)
        Me.FtpOrdner.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpOrdner.Name = "FtpOrdner"
        Me.FtpOrdner.Size = New System.Drawing.Size(372, 19)
        Me.FtpOrdner.Sorted = True
        Me.FtpOrdner.TabIndex = 6
        Me.FtpOrdner.Visible = False
        '
        'TimerFtpLogin
        '
        Me.TimerFtpLogin.Interval = 3000
        '
        'SecureFTPConnection
        '
        Me.SecureFTPConnection.DefaultSyncRules.FilterCallback = Nothing
        Me.SecureFTPConnection.LicenseKey = "YOUR-LICENSE-KEY"
        Me.SecureFTPConnection.LicenseOwner = "ExampleOwner"
        Me.SecureFTPConnection.ParentControl = Me
        '
        'FtpLesen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(553, 86)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelOrdner)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FtpLesen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FTP-Server"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelOrdner As System.Windows.Forms.Label
    Friend WithEvents ButtonAbbrechen As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TimerFtpLogin As System.Windows.Forms.Timer
    Friend WithEvents FtpOrdner As System.Windows.Forms.ListBox
    Friend WithEvents SecureFTPConnection As EnterpriseDT.Net.Ftp.SecureFTPConnection
End Class
