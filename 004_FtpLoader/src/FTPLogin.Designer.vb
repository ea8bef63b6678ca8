<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTPLogin
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelHost As System.Windows.Forms.Label
    Friend WithEvents LabelBenutzer As System.Windows.Forms.Label
    Friend WithEvents LabelPasswort As System.Windows.Forms.Label
    Friend WithEvents Host As System.Windows.Forms.TextBox
    Friend WithEvents Benutzer As System.Windows.Forms.TextBox
    Friend WithEvents Passwort As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelHost = New System.Windows.Forms.Label()
        Me.LabelBenutzer = New System.Windows.Forms.Label()
        Me.LabelPasswort = New System.Windows.Forms.Label()
        Me.Host = New System.Windows.Forms.TextBox()
        Me.Benutzer = New System.Windows.Forms.TextBox()
        Me.Passwort = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelHost
        '
        Me.LabelHost.Location = New System.Drawing.Point(12, 15)
        Me.LabelHost.Size = New System.Drawing.Size(100, 20)
        Me.LabelHost.Text = "Server"
        '
        'LabelBenutzer
        '
        Me.LabelBenutzer.Location = New System.Drawing.Point(12, 47)
        Me.LabelBenutzer.Size = New System.Drawing.Size(100, 20)
        Me.LabelBenutzer.Text = "Benutzer"
        '
        'LabelPasswort
        '
        Me.LabelPasswort.Location = New System.Drawing.Point(12, 79)
        Me.LabelPasswort.Size = New System.Drawing.Size(100, 20)
        Me.LabelPasswort.Text = "Passwort"
        '
        'Host
        '
        Me.Host.Location = New System.Drawing.Point(118, 12)
        Me.Host.Size = New System.Drawing.Size(250, 23)
        Me.Host.TabIndex = 0
        '
        'Benutzer
        '
        Me.Benutzer.Location = New System.Drawing.Point(118, 44)
        Me.Benutzer.Size = New System.Drawing.Size(250, 23)
        Me.Benutzer.TabIndex = 1
        '
        'Passwort
        '
        Me.Passwort.Location = New System.Drawing.Point(118, 76)
        Me.Passwort.PasswordChar = "*"c
        Me.Passwort.Size = New System.Drawing.Size(250, 23)
        Me.Passwort.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel2.Controls.Add(Me.OK_Button)
        Me.Panel2.Controls.Add(Me.Cancel_Button)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Size = New System.Drawing.Size(382, 44)
        '
        'OK_Button
        '
        Me.OK_Button.BackColor = System.Drawing.Color.White
        Me.OK_Button.Location = New System.Drawing.Point(164, 8)
        Me.OK_Button.Size = New System.Drawing.Size(100, 28)
        Me.OK_Button.TabIndex = 3
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.Color.White
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(270, 8)
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 28)
        Me.Cancel_Button.TabIndex = 4
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'FTPLogin
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(382, 156)
        Me.Controls.Add(Me.LabelHost)
        Me.Controls.Add(Me.LabelBenutzer)
        Me.Controls.Add(Me.LabelPasswort)
        Me.Controls.Add(Me.Host)
        Me.Controls.Add(Me.Benutzer)
        Me.Controls.Add(Me.Passwort)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Resources.FTP
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "sFTPLoader - Zugangsdaten"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
