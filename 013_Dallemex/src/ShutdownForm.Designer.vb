<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShutdownForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShutdownForm))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Zähler = New System.Windows.Forms.Label
        Me.Variante = New System.Windows.Forms.Label
        Me.ButtonAbbrechen = New System.Windows.Forms.Button
        Me.VarianteWert = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(311, 114)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer
        '
        Me.Timer.Interval = 1000
        '
        'Zähler
        '
        Me.Zähler.AutoSize = True
        Me.Zähler.BackColor = System.Drawing.Color.Transparent
        Me.Zähler.Location = New System.Drawing.Point(70, 13)
        Me.Zähler.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Zähler.Name = "Zähler"
        Me.Zähler.Size = New System.Drawing.Size(49, 17)
        Me.Zähler.TabIndex = 38
        Me.Zähler.Text = "Zähler"
        Me.Zähler.Visible = False
        '
        'Variante
        '
        Me.Variante.AutoSize = True
        Me.Variante.BackColor = System.Drawing.Color.Transparent
        Me.Variante.Location = New System.Drawing.Point(126, 13)
        Me.Variante.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Variante.Name = "Variante"
        Me.Variante.Size = New System.Drawing.Size(61, 17)
        Me.Variante.TabIndex = 38
        Me.Variante.Text = "Variante"
        Me.Variante.Visible = False
        '
        'ButtonAbbrechen
        '
        Me.ButtonAbbrechen.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonAbbrechen.BackColor = System.Drawing.Color.White
        Me.ButtonAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAbbrechen.Location = New System.Drawing.Point(198, 7)
        Me.ButtonAbbrechen.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonAbbrechen.Name = "ButtonAbbrechen"
        Me.ButtonAbbrechen.Size = New System.Drawing.Size(100, 28)
        Me.ButtonAbbrechen.TabIndex = 0
        Me.ButtonAbbrechen.TabStop = False
        Me.ButtonAbbrechen.Text = "Abbrechen"
        Me.ButtonAbbrechen.UseVisualStyleBackColor = False
        '
        'VarianteWert
        '
        Me.VarianteWert.AutoSize = True
        Me.VarianteWert.BackColor = System.Drawing.Color.Transparent
        Me.VarianteWert.Location = New System.Drawing.Point(1, 13)
        Me.VarianteWert.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.VarianteWert.Name = "VarianteWert"
        Me.VarianteWert.Size = New System.Drawing.Size(61, 17)
        Me.VarianteWert.TabIndex = 38
        Me.VarianteWert.Text = "Variante"
        Me.VarianteWert.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.VarianteWert)
        Me.Panel1.Controls.Add(Me.ButtonAbbrechen)
        Me.Panel1.Controls.Add(Me.Variante)
        Me.Panel1.Controls.Add(Me.Zähler)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 114)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(311, 44)
        Me.Panel1.TabIndex = 39
        '
        'ShutdownForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.ButtonAbbrechen
        Me.ClientSize = New System.Drawing.Size(311, 158)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShutdownForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shutdown"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Zähler As System.Windows.Forms.Label
    Friend WithEvents Variante As System.Windows.Forms.Label
    Friend WithEvents ButtonAbbrechen As System.Windows.Forms.Button
    Friend WithEvents VarianteWert As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
