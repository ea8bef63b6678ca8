<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatusForm))
        Me.PanelAbbrechen = New System.Windows.Forms.Panel
        Me.ButtonAbbrechen = New System.Windows.Forms.Button
        Me.Zeit = New System.Windows.Forms.Label
        Me.StatusText = New System.Windows.Forms.Label
        Me.StatusBar = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.StatusBarPanel = New System.Windows.Forms.GroupBox
        Me.PanelAbbrechen.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelAbbrechen
        '
        Me.PanelAbbrechen.BackColor = System.Drawing.Color.Transparent
        Me.PanelAbbrechen.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.PanelAbbrechen.Controls.Add(Me.ButtonAbbrechen)
        Me.PanelAbbrechen.Controls.Add(Me.Zeit)
        Me.PanelAbbrechen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelAbbrechen.Location = New System.Drawing.Point(0, 76)
        Me.PanelAbbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelAbbrechen.Name = "PanelAbbrechen"
        Me.PanelAbbrechen.Size = New System.Drawing.Size(446, 44)
        Me.PanelAbbrechen.TabIndex = 36
        '
        'ButtonAbbrechen
        '
        Me.ButtonAbbrechen.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonAbbrechen.BackColor = System.Drawing.Color.White
        Me.ButtonAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAbbrechen.Location = New System.Drawing.Point(339, 7)
        Me.ButtonAbbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonAbbrechen.Name = "ButtonAbbrechen"
        Me.ButtonAbbrechen.Size = New System.Drawing.Size(100, 28)
        Me.ButtonAbbrechen.TabIndex = 0
        Me.ButtonAbbrechen.TabStop = False
        Me.ButtonAbbrechen.Text = "Abbrechen"
        Me.ButtonAbbrechen.UseVisualStyleBackColor = False
        '
        'Zeit
        '
        Me.Zeit.AutoEllipsis = True
        Me.Zeit.BackColor = System.Drawing.Color.Transparent
        Me.Zeit.Location = New System.Drawing.Point(7, 7)
        Me.Zeit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Zeit.Name = "Zeit"
        Me.Zeit.Size = New System.Drawing.Size(332, 28)
        Me.Zeit.TabIndex = 1
        Me.Zeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Zeit.Visible = False
        '
        'StatusText
        '
        Me.StatusText.AutoEllipsis = True
        Me.StatusText.BackColor = System.Drawing.Color.Transparent
        Me.StatusText.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusText.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.StatusText.Location = New System.Drawing.Point(7, 6)
        Me.StatusText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusText.Name = "StatusText"
        Me.StatusText.Size = New System.Drawing.Size(432, 25)
        Me.StatusText.TabIndex = 42
        Me.StatusText.Text = "..."
        Me.StatusText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar
        '
        Me.StatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar.ForeColor = System.Drawing.Color.White
        Me.StatusBar.Image = CType(resources.GetObject("StatusBar.Image"), System.Drawing.Image)
        Me.StatusBar.Location = New System.Drawing.Point(-1, 9)
        Me.StatusBar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(433, 20)
        Me.StatusBar.TabIndex = 47
        Me.StatusBar.Text = "100%"
        Me.StatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.StatusText)
        Me.Panel1.Controls.Add(Me.StatusBarPanel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel1.Size = New System.Drawing.Size(446, 76)
        Me.Panel1.TabIndex = 48
        '
        'StatusBarPanel
        '
        Me.StatusBarPanel.Controls.Add(Me.StatusBar)
        Me.StatusBarPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarPanel.Location = New System.Drawing.Point(7, 38)
        Me.StatusBarPanel.Name = "StatusBarPanel"
        Me.StatusBarPanel.Size = New System.Drawing.Size(432, 32)
        Me.StatusBarPanel.TabIndex = 2
        Me.StatusBarPanel.TabStop = False
        '
        'StatusForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.ButtonAbbrechen
        Me.ClientSize = New System.Drawing.Size(446, 120)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelAbbrechen)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StatusForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Status"
        Me.TopMost = True
        Me.PanelAbbrechen.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.StatusBarPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelAbbrechen As System.Windows.Forms.Panel
    Friend WithEvents ButtonAbbrechen As System.Windows.Forms.Button
    Friend WithEvents Zeit As System.Windows.Forms.Label
    Friend WithEvents StatusBar As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents StatusText As System.Windows.Forms.Label
    Friend WithEvents StatusBarPanel As System.Windows.Forms.GroupBox
End Class
