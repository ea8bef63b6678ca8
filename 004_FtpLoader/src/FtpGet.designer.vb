<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FtpGet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label_Datei As System.Windows.Forms.Label
    Friend WithEvents Label_Bytes As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label_Zeit As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Abbrechen As System.Windows.Forms.Button
    Friend WithEvents StatusBarPanel As System.Windows.Forms.GroupBox
    Friend WithEvents status_value As System.Windows.Forms.Label
    Friend WithEvents SecureFTPConnection As EnterpriseDT.Net.Ftp.SecureFTPConnection
    Friend WithEvents Verzeichnisse As System.Windows.Forms.ListBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FtpGet))
        Me.Verzeichnisse = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_Datei = New System.Windows.Forms.Label()
        Me.Label_Bytes = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label_Zeit = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StatusBarPanel = New System.Windows.Forms.GroupBox()
        Me.status_value = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Abbrechen = New System.Windows.Forms.Button()
        Me.SecureFTPConnection = New EnterpriseDT.Net.Ftp.SecureFTPConnection(Me.components)
        Me.Panel1.SuspendLayout()
        Me.StatusBarPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Verzeichnisse
        '
        Me.Verzeichnisse.HorizontalScrollbar = True
        Me.Verzeichnisse.ItemHeight = 16
        Me.Verzeichnisse.Location = New System.Drawing.Point(11, 4)
        Me.Verzeichnisse.Margin = New System.Windows.Forms.Padding(4)
        Me.Verzeichnisse.Name = "Verzeichnisse"
        Me.Verzeichnisse.Size = New System.Drawing.Size(305, 36)
        Me.Verzeichnisse.Sorted = True
        Me.Verzeichnisse.TabIndex = 47
        Me.Verzeichnisse.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(468, 20)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 33)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 15)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Datei:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Datei
        '
        Me.Label_Datei.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Datei.Location = New System.Drawing.Point(89, 33)
        Me.Label_Datei.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Datei.Name = "Label_Datei"
        Me.Label_Datei.Size = New System.Drawing.Size(382, 15)
        Me.Label_Datei.TabIndex = 59
        Me.Label_Datei.Text = "0 von 0 (0 von 0 Bytes)"
        Me.Label_Datei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Bytes
        '
        Me.Label_Bytes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Bytes.Location = New System.Drawing.Point(89, 55)
        Me.Label_Bytes.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Bytes.Name = "Label_Bytes"
        Me.Label_Bytes.Size = New System.Drawing.Size(382, 15)
        Me.Label_Bytes.TabIndex = 56
        Me.Label_Bytes.Text = "0 von 0"
        Me.Label_Bytes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 55)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 15)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "verarbeitet:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Zeit
        '
        Me.Label_Zeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Zeit.Location = New System.Drawing.Point(89, 77)
        Me.Label_Zeit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Zeit.Name = "Label_Zeit"
        Me.Label_Zeit.Size = New System.Drawing.Size(382, 15)
        Me.Label_Zeit.TabIndex = 58
        Me.Label_Zeit.Text = "0 von 0"
        Me.Label_Zeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 77)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 15)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "Zeit:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.StatusBarPanel)
        Me.Panel1.Controls.Add(Me.Label_Datei)
        Me.Panel1.Controls.Add(Me.Label_Bytes)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label_Zeit)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel1.Size = New System.Drawing.Size(482, 133)
        Me.Panel1.TabIndex = 56
        '
        'StatusBarPanel
        '
        Me.StatusBarPanel.Controls.Add(Me.status_value)
        Me.StatusBarPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarPanel.Location = New System.Drawing.Point(7, 94)
        Me.StatusBarPanel.Name = "StatusBarPanel"
        Me.StatusBarPanel.Size = New System.Drawing.Size(468, 33)
        Me.StatusBarPanel.TabIndex = 62
        Me.StatusBarPanel.TabStop = False
        '
        'status_value
        '
        Me.status_value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status_value.ForeColor = System.Drawing.Color.White
        Me.status_value.Image = CType(resources.GetObject("status_value.Image"), System.Drawing.Image)
        Me.status_value.Location = New System.Drawing.Point(-1, 10)
        Me.status_value.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.status_value.Name = "status_value"
        Me.status_value.Size = New System.Drawing.Size(469, 20)
        Me.status_value.TabIndex = 47
        Me.status_value.Text = "100%"
        Me.status_value.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel2.Controls.Add(Me.Abbrechen)
        Me.Panel2.Controls.Add(Me.Verzeichnisse)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 133)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(482, 44)
        Me.Panel2.TabIndex = 57
        '
        'Abbrechen
        '
        Me.Abbrechen.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Abbrechen.BackColor = System.Drawing.Color.White
        Me.Abbrechen.Location = New System.Drawing.Point(372, 7)
        Me.Abbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.Abbrechen.Name = "Abbrechen"
        Me.Abbrechen.Size = New System.Drawing.Size(100, 28)
        Me.Abbrechen.TabIndex = 48
        Me.Abbrechen.Text = "Abbrechen"
        Me.Abbrechen.UseVisualStyleBackColor = False
        '
        'SecureFTPConnection
        '
        Me.SecureFTPConnection.DefaultSyncRules.FilterCallback = Nothing
        Me.SecureFTPConnection.LicenseKey = "YOUR-LICENSE-KEY"
        Me.SecureFTPConnection.LicenseOwner = "YourLicenseOwner"
        Me.SecureFTPConnection.ParentControl = Me
        '
        'FtpGet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(482, 177)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FtpGet"
        Me.Text = "sFTPLoader"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusBarPanel.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
