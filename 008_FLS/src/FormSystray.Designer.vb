<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSystray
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSystray))
        Me.CMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Hintergrund2 = New System.Windows.Forms.PictureBox
        Me.Hintergrund1 = New System.Windows.Forms.PictureBox
        Me.Hintergrund3 = New System.Windows.Forms.PictureBox
        Me.Hintergrund4 = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Hintergrund2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hintergrund1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hintergrund3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hintergrund4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CMenü
        '
        Me.CMenü.BackgroundImage = CType(resources.GetObject("CMenü.BackgroundImage"), System.Drawing.Image)
        Me.CMenü.Name = "ContextMenu1"
        Me.CMenü.Size = New System.Drawing.Size(153, 26)
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.CMenü
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "FileLogger-Profile starten"
        Me.NotifyIcon.Visible = True
        '
        'Timer
        '
        Me.Timer.Interval = 3000
        '
        'ImageList
        '
        Me.ImageList.Images.AddRange(Enumerable.Repeat(CType(resources.GetObject("ImageList.Image"), System.Drawing.Image), 7).ToArray())
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Logo16.png")
        Me.ImageList.Images.SetKeyName(1, "Verknüpfung.png")
        Me.ImageList.Images.SetKeyName(2, "Timer.png")
        Me.ImageList.Images.SetKeyName(3, "Blitz.png")
        Me.ImageList.Images.SetKeyName(4, "Blitz.png")
        Me.ImageList.Images.SetKeyName(5, "Hilfe.png")
        Me.ImageList.Images.SetKeyName(6, "Abgleich.png")
        '
        'Hintergrund2
        '
        Me.Hintergrund2.BackgroundImage = CType(resources.GetObject("Hintergrund2.BackgroundImage"), System.Drawing.Image)
        Me.Hintergrund2.Location = New System.Drawing.Point(3, 38)
        Me.Hintergrund2.Name = "Hintergrund2"
        Me.Hintergrund2.Size = New System.Drawing.Size(100, 20)
        Me.Hintergrund2.TabIndex = 1
        Me.Hintergrund2.TabStop = False
        Me.Hintergrund2.Visible = False
        '
        'Hintergrund1
        '
        Me.Hintergrund1.BackgroundImage = CType(resources.GetObject("Hintergrund1.BackgroundImage"), System.Drawing.Image)
        Me.Hintergrund1.Location = New System.Drawing.Point(3, 12)
        Me.Hintergrund1.Name = "Hintergrund1"
        Me.Hintergrund1.Size = New System.Drawing.Size(100, 20)
        Me.Hintergrund1.TabIndex = 1
        Me.Hintergrund1.TabStop = False
        Me.Hintergrund1.Visible = False
        '
        'Hintergrund3
        '
        Me.Hintergrund3.BackgroundImage = CType(resources.GetObject("Hintergrund3.BackgroundImage"), System.Drawing.Image)
        Me.Hintergrund3.Location = New System.Drawing.Point(3, 64)
        Me.Hintergrund3.Name = "Hintergrund3"
        Me.Hintergrund3.Size = New System.Drawing.Size(100, 20)
        Me.Hintergrund3.TabIndex = 1
        Me.Hintergrund3.TabStop = False
        Me.Hintergrund3.Visible = False
        '
        'Hintergrund4
        '
        Me.Hintergrund4.BackgroundImage = CType(resources.GetObject("Hintergrund4.BackgroundImage"), System.Drawing.Image)
        Me.Hintergrund4.Location = New System.Drawing.Point(3, 90)
        Me.Hintergrund4.Name = "Hintergrund4"
        Me.Hintergrund4.Size = New System.Drawing.Size(100, 20)
        Me.Hintergrund4.TabIndex = 1
        Me.Hintergrund4.TabStop = False
        Me.Hintergrund4.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'FormSystray
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(100, 155)
        Me.Controls.Add(Me.Hintergrund1)
        Me.Controls.Add(Me.Hintergrund2)
        Me.Controls.Add(Me.Hintergrund3)
        Me.Controls.Add(Me.Hintergrund4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormSystray"
        Me.Opacity = 0
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "FileLogger Systray"
        CType(Me.Hintergrund2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hintergrund1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hintergrund3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hintergrund4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents Hintergrund2 As System.Windows.Forms.PictureBox
    Friend WithEvents Hintergrund1 As System.Windows.Forms.PictureBox
    Friend WithEvents Hintergrund3 As System.Windows.Forms.PictureBox
    Friend WithEvents Hintergrund4 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
