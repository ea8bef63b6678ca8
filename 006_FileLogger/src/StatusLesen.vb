Option Strict Off
Option Explicit On

Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class StatusLesen
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelOrdner As System.Windows.Forms.Label
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelStatusQuelle As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents StatusBarPanel As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' StatusBar is a Label with a background image, not a ProgressBar; progress shows through its
    ''' Width and a percentage in its Text, while the real ProgressBar stays hidden.
    ''' </summary>
    Friend WithEvents StatusBar As System.Windows.Forms.Label

    Private MySynchronTyp As Integer
    Dim Ordnerliste As New ArrayList
    Dim Quellordner As String
    Dim Zielordner As String
    Dim Quelldatei As String = ""
    Dim Zieldatei As String = ""
    Dim ZählerOrdner As Long
    Dim ZählerDatei As Long
    Dim StatusMaxSize As Long = 390
    Dim StatusMaxValue As Long = 0
    Dim StatusValue As Long = 0
    Dim Formstart As Boolean
    Dim DifferenzStunden As Long
    Dim DifferenzSekunden As Long
    Dim DateienQuelle As New StringBuilder
    Dim DateienZiel As New StringBuilder
    Dim Dateidaten As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is never assigned in InitializeComponent, so it stays Nothing and this check
        ' keeps Dispose from failing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call disposes the child controls and the window handle, so it must run whether
        ' disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatusLesen))
        Me.LabelOrdner = New System.Windows.Forms.Label
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.LabelStatusQuelle = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.StatusBarPanel = New System.Windows.Forms.GroupBox
        Me.StatusBar = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatusBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelOrdner
        '
        Me.LabelOrdner.AutoEllipsis = True
        Me.LabelOrdner.BackColor = System.Drawing.Color.Transparent
        Me.LabelOrdner.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrdner.Location = New System.Drawing.Point(14, 9)
        Me.LabelOrdner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelOrdner.Name = "LabelOrdner"
        Me.LabelOrdner.Size = New System.Drawing.Size(463, 20)
        Me.LabelOrdner.TabIndex = 1
        Me.LabelOrdner.Text = "..."
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(388, 7)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Controls.Add(Me.ProgressBar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 92)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 44)
        Me.Panel1.TabIndex = 4
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(10, 16)
        Me.ProgressBar.Margin = New System.Windows.Forms.Padding(4)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(72, 15)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 6
        Me.ProgressBar.Visible = False
        '
        'LabelStatusQuelle
        '
        Me.LabelStatusQuelle.AutoEllipsis = True
        Me.LabelStatusQuelle.BackColor = System.Drawing.Color.Transparent
        Me.LabelStatusQuelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatusQuelle.Location = New System.Drawing.Point(93, 29)
        Me.LabelStatusQuelle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelStatusQuelle.Name = "LabelStatusQuelle"
        Me.LabelStatusQuelle.Size = New System.Drawing.Size(388, 23)
        Me.LabelStatusQuelle.TabIndex = 1
        Me.LabelStatusQuelle.Text = "..."
        Me.LabelStatusQuelle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 33)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "gefunden:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.StatusBarPanel)
        Me.Panel2.Controls.Add(Me.LabelOrdner)
        Me.Panel2.Controls.Add(Me.LabelStatusQuelle)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(484, 92)
        Me.Panel2.TabIndex = 5
        '
        'StatusBarPanel
        '
        Me.StatusBarPanel.Controls.Add(Me.StatusBar)
        Me.StatusBarPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarPanel.Location = New System.Drawing.Point(5, 54)
        Me.StatusBarPanel.Name = "StatusBarPanel"
        Me.StatusBarPanel.Size = New System.Drawing.Size(474, 33)
        Me.StatusBarPanel.TabIndex = 3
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
        Me.StatusBar.Size = New System.Drawing.Size(476, 20)
        Me.StatusBar.TabIndex = 47
        Me.StatusBar.Text = "100%"
        Me.StatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusLesen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(484, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StatusLesen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lese Dateien"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusBarPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private Sub StatusLesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Formstart is reset on each load, so a reused instance starts in the same state.
        Formstart = False
        Dallemex.Formular.Zentrieren(Me)

        ' The designer gives StatusBar full width and "100%" as text; zero width makes the bar
        ' start empty.
        StatusBar.Width = 0
        ' Title and labels are set again here, replacing anything a caller changed before showing
        ' the form; LabelStatusQuelle starts blank rather than with the designer's "...".
        Text = "Lese Dateien"
        Label2.Text = "gefunden:"
        LabelStatusQuelle.Text = ""
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Cancel button, whose DialogResult closes the dialog when
    ''' shown modally.
    ''' </summary>
    Private Sub StatusLesen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Errors are ignored so closing can never fail; Kill raises an error when no file matches,
        ' the usual case once the files are gone.
        On Error Resume Next
        ' Set first, so the running job is told to stop before its CSV files are removed.
        Global.FileLogger.Deklarationen.Abbruch = True
        ' The wildcard removes every file in the Temp subfolder whose name ends in "Dateien.csv",
        ' such as ADateien.csv and BDateien.csv. AppData must end with a path separator, because
        ' the path is joined by plain concatenation.
        Kill(AppData & "Temp\*Dateien.csv")
    End Sub

End Class
