<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfilForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfilForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OrdnerDialogLinks = New System.Windows.Forms.Button
        Me.FtpPort = New System.Windows.Forms.TextBox
        Me.OrdnerDialogRechts = New System.Windows.Forms.Button
        Me.Profilname = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.OptionsBox = New System.Windows.Forms.GroupBox
        Me.LockDateiName = New System.Windows.Forms.TextBox
        Me.LockDatei = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.rekursiv = New System.Windows.Forms.CheckBox
        Me.ordnerabsolut = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.schreibweise2 = New System.Windows.Forms.RadioButton
        Me.schreibweise1 = New System.Windows.Forms.RadioButton
        Me.schreibweise0 = New System.Windows.Forms.RadioButton
        Me.ignorieren = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Zielordner = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Quellordner = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FtpBox = New System.Windows.Forms.GroupBox
        Me.PanelFtp = New System.Windows.Forms.Panel
        Me.ZipPanel = New System.Windows.Forms.Panel
        Me.ProjektUrl = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.FtpPacken = New System.Windows.Forms.CheckBox
        Me.FtpZippen = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.SynchrontypFtp = New System.Windows.Forms.CheckBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.FtpPasswort = New System.Windows.Forms.TextBox
        Me.FtpUser = New System.Windows.Forms.TextBox
        Me.FtpHost = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBoxTransfertyp = New System.Windows.Forms.GroupBox
        Me.FtpTransfertypAscii = New System.Windows.Forms.RadioButton
        Me.FtpTransfertypBinary = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.ftp_download_entpacken = New System.Windows.Forms.CheckBox
        Me.FtpLöschen = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.SFTPModus = New System.Windows.Forms.CheckBox
        Me.FtpConnectmodePassiv = New System.Windows.Forms.RadioButton
        Me.FtpConnectmodeActiv = New System.Windows.Forms.RadioButton
        Me.LabelPort = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.FtpTimeout = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.FtpSetDatePanel = New System.Windows.Forms.GroupBox
        Me.FtpSetEqualDate = New System.Windows.Forms.RadioButton
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.FtpSetOriginalDate = New System.Windows.Forms.RadioButton
        Me.FtpSetUploadDate = New System.Windows.Forms.RadioButton
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Fehlerhinweise = New System.Windows.Forms.Label
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ImageListProfile = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.HelpProvider2 = New System.Windows.Forms.HelpProvider
        Me.SecureFTPConnection = New EnterpriseDT.Net.Ftp.SecureFTPConnection(Me.components)
        Me.OptionsBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FtpBox.SuspendLayout()
        Me.PanelFtp.SuspendLayout()
        Me.ZipPanel.SuspendLayout()
        Me.GroupBoxTransfertyp.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FtpSetDatePanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.Black
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.StripAmpersands = True
        '
        'OrdnerDialogLinks
        '
        Me.OrdnerDialogLinks.BackColor = System.Drawing.Color.White
        Me.OrdnerDialogLinks.Image = CType(resources.GetObject("OrdnerDialogLinks.Image"), System.Drawing.Image)
        Me.OrdnerDialogLinks.Location = New System.Drawing.Point(467, 49)
        Me.OrdnerDialogLinks.Margin = New System.Windows.Forms.Padding(4)
        Me.OrdnerDialogLinks.Name = "OrdnerDialogLinks"
        Me.HelpProvider1.SetShowHelp(Me.OrdnerDialogLinks, True)
        Me.OrdnerDialogLinks.Size = New System.Drawing.Size(36, 28)
        Me.OrdnerDialogLinks.TabIndex = 5
        Me.OrdnerDialogLinks.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OrdnerDialogLinks, "Quellordner auswählen")
        Me.OrdnerDialogLinks.UseVisualStyleBackColor = False
        '
        'FtpPort
        '
        Me.FtpPort.Location = New System.Drawing.Point(208, 49)
        Me.FtpPort.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpPort.Name = "FtpPort"
        Me.FtpPort.Size = New System.Drawing.Size(35, 23)
        Me.FtpPort.TabIndex = 23
        Me.FtpPort.Text = "21"
        Me.ToolTip1.SetToolTip(Me.FtpPort, "der FTP-Port muss angegeben werden")
        '
        'OrdnerDialogRechts
        '
        Me.OrdnerDialogRechts.BackColor = System.Drawing.Color.White
        Me.OrdnerDialogRechts.Image = CType(resources.GetObject("OrdnerDialogRechts.Image"), System.Drawing.Image)
        Me.OrdnerDialogRechts.Location = New System.Drawing.Point(467, 81)
        Me.OrdnerDialogRechts.Margin = New System.Windows.Forms.Padding(4)
        Me.OrdnerDialogRechts.Name = "OrdnerDialogRechts"
        Me.HelpProvider1.SetShowHelp(Me.OrdnerDialogRechts, True)
        Me.OrdnerDialogRechts.Size = New System.Drawing.Size(36, 28)
        Me.OrdnerDialogRechts.TabIndex = 8
        Me.OrdnerDialogRechts.TabStop = False
        Me.ToolTip1.SetToolTip(Me.OrdnerDialogRechts, "Zielordner auswählen")
        Me.OrdnerDialogRechts.UseVisualStyleBackColor = False
        '
        'Profilname
        '
        Me.Profilname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Profilname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.Profilname.BackColor = System.Drawing.SystemColors.Window
        Me.Profilname.Location = New System.Drawing.Point(135, 23)
        Me.Profilname.Margin = New System.Windows.Forms.Padding(4)
        Me.Profilname.Name = "Profilname"
        Me.HelpProvider1.SetShowHelp(Me.Profilname, True)
        Me.Profilname.Size = New System.Drawing.Size(367, 23)
        Me.Profilname.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 21)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(97, 28)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Profilname:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OptionsBox
        '
        Me.OptionsBox.BackColor = System.Drawing.Color.White
        Me.OptionsBox.Controls.Add(Me.LockDateiName)
        Me.OptionsBox.Controls.Add(Me.Profilname)
        Me.OptionsBox.Controls.Add(Me.Label1)
        Me.OptionsBox.Controls.Add(Me.LockDatei)
        Me.OptionsBox.Controls.Add(Me.Label7)
        Me.OptionsBox.Controls.Add(Me.rekursiv)
        Me.OptionsBox.Controls.Add(Me.ordnerabsolut)
        Me.OptionsBox.Controls.Add(Me.GroupBox5)
        Me.OptionsBox.Controls.Add(Me.OrdnerDialogRechts)
        Me.OptionsBox.Controls.Add(Me.OrdnerDialogLinks)
        Me.OptionsBox.Controls.Add(Me.ignorieren)
        Me.OptionsBox.Controls.Add(Me.Label11)
        Me.OptionsBox.Controls.Add(Me.Zielordner)
        Me.OptionsBox.Controls.Add(Me.Label3)
        Me.OptionsBox.Controls.Add(Me.Quellordner)
        Me.OptionsBox.Controls.Add(Me.Label2)
        Me.OptionsBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsBox.Location = New System.Drawing.Point(0, 0)
        Me.OptionsBox.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsBox.Name = "OptionsBox"
        Me.OptionsBox.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.OptionsBox, True)
        Me.OptionsBox.Size = New System.Drawing.Size(512, 526)
        Me.OptionsBox.TabIndex = 3
        Me.OptionsBox.TabStop = False
        '
        'LockDateiName
        '
        Me.LockDateiName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.LockDateiName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.LockDateiName.Location = New System.Drawing.Point(247, 484)
        Me.LockDateiName.Margin = New System.Windows.Forms.Padding(4)
        Me.LockDateiName.Name = "LockDateiName"
        Me.HelpProvider1.SetShowHelp(Me.LockDateiName, True)
        Me.LockDateiName.Size = New System.Drawing.Size(255, 23)
        Me.LockDateiName.TabIndex = 15
        '
        'LockDatei
        '
        Me.LockDatei.AutoSize = True
        Me.LockDatei.Location = New System.Drawing.Point(9, 486)
        Me.LockDatei.Margin = New System.Windows.Forms.Padding(4)
        Me.LockDatei.Name = "LockDatei"
        Me.HelpProvider1.SetShowHelp(Me.LockDatei, True)
        Me.LockDatei.Size = New System.Drawing.Size(239, 21)
        Me.LockDatei.TabIndex = 14
        Me.LockDatei.Text = "vor der Synchronisation erstellen:"
        Me.LockDatei.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 170)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, True)
        Me.Label7.Size = New System.Drawing.Size(76, 17)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Ignorieren:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rekursiv
        '
        Me.rekursiv.AutoSize = True
        Me.rekursiv.Location = New System.Drawing.Point(135, 116)
        Me.rekursiv.Margin = New System.Windows.Forms.Padding(4)
        Me.rekursiv.Name = "rekursiv"
        Me.HelpProvider1.SetShowHelp(Me.rekursiv, True)
        Me.rekursiv.Size = New System.Drawing.Size(205, 21)
        Me.rekursiv.TabIndex = 9
        Me.rekursiv.Text = "Unterverzeichnisse einlesen"
        Me.rekursiv.UseVisualStyleBackColor = True
        '
        'ordnerabsolut
        '
        Me.ordnerabsolut.AutoSize = True
        Me.ordnerabsolut.Location = New System.Drawing.Point(135, 142)
        Me.ordnerabsolut.Margin = New System.Windows.Forms.Padding(4)
        Me.ordnerabsolut.Name = "ordnerabsolut"
        Me.HelpProvider1.SetShowHelp(Me.ordnerabsolut, True)
        Me.ordnerabsolut.Size = New System.Drawing.Size(269, 21)
        Me.ordnerabsolut.TabIndex = 9
        Me.ordnerabsolut.Text = "komplette Ordnerstruktur übernehmen"
        Me.ordnerabsolut.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.schreibweise2)
        Me.GroupBox5.Controls.Add(Me.schreibweise1)
        Me.GroupBox5.Controls.Add(Me.schreibweise0)
        Me.GroupBox5.Location = New System.Drawing.Point(136, 426)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, True)
        Me.GroupBox5.Size = New System.Drawing.Size(368, 53)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Dateischreibweise"
        '
        'schreibweise2
        '
        Me.schreibweise2.AutoSize = True
        Me.schreibweise2.Location = New System.Drawing.Point(225, 23)
        Me.schreibweise2.Margin = New System.Windows.Forms.Padding(4)
        Me.schreibweise2.Name = "schreibweise2"
        Me.schreibweise2.Size = New System.Drawing.Size(123, 21)
        Me.schreibweise2.TabIndex = 15
        Me.schreibweise2.Text = "ALLES GROSS"
        Me.schreibweise2.UseVisualStyleBackColor = True
        '
        'schreibweise1
        '
        Me.schreibweise1.AutoSize = True
        Me.schreibweise1.Location = New System.Drawing.Point(123, 23)
        Me.schreibweise1.Margin = New System.Windows.Forms.Padding(4)
        Me.schreibweise1.Name = "schreibweise1"
        Me.schreibweise1.Size = New System.Drawing.Size(88, 21)
        Me.schreibweise1.TabIndex = 14
        Me.schreibweise1.Text = "alles klein"
        Me.schreibweise1.UseVisualStyleBackColor = True
        '
        'schreibweise0
        '
        Me.schreibweise0.AutoSize = True
        Me.schreibweise0.Checked = True
        Me.schreibweise0.Location = New System.Drawing.Point(8, 23)
        Me.schreibweise0.Margin = New System.Windows.Forms.Padding(4)
        Me.schreibweise0.Name = "schreibweise0"
        Me.schreibweise0.Size = New System.Drawing.Size(100, 21)
        Me.schreibweise0.TabIndex = 13
        Me.schreibweise0.TabStop = True
        Me.schreibweise0.Text = "beibehalten"
        Me.schreibweise0.UseVisualStyleBackColor = True
        '
        'ignorieren
        '
        Me.ignorieren.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ignorieren.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ignorieren.Location = New System.Drawing.Point(135, 170)
        Me.ignorieren.Margin = New System.Windows.Forms.Padding(4)
        Me.ignorieren.Multiline = True
        Me.ignorieren.Name = "ignorieren"
        Me.ignorieren.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.HelpProvider1.SetShowHelp(Me.ignorieren, True)
        Me.ignorieren.Size = New System.Drawing.Size(367, 232)
        Me.ignorieren.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(131, 406)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, True)
        Me.Label11.Size = New System.Drawing.Size(239, 17)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "(Einträge mit Zeilenwechsel trennen)"
        '
        'Zielordner
        '
        Me.Zielordner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Zielordner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.Zielordner.Location = New System.Drawing.Point(135, 84)
        Me.Zielordner.Margin = New System.Windows.Forms.Padding(4)
        Me.Zielordner.Name = "Zielordner"
        Me.HelpProvider1.SetShowHelp(Me.Zielordner, True)
        Me.Zielordner.Size = New System.Drawing.Size(323, 23)
        Me.Zielordner.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 86)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(77, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Zielordner:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Quellordner
        '
        Me.Quellordner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Quellordner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.Quellordner.Location = New System.Drawing.Point(135, 52)
        Me.Quellordner.Margin = New System.Windows.Forms.Padding(4)
        Me.Quellordner.Name = "Quellordner"
        Me.HelpProvider1.SetShowHelp(Me.Quellordner, True)
        Me.Quellordner.Size = New System.Drawing.Size(323, 23)
        Me.Quellordner.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 55)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(133, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "lokaler Quellordner:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FtpBox
        '
        Me.FtpBox.Controls.Add(Me.PanelFtp)
        Me.FtpBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.FtpBox.Location = New System.Drawing.Point(0, 0)
        Me.FtpBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpBox.Name = "FtpBox"
        Me.FtpBox.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider2.SetShowHelp(Me.FtpBox, True)
        Me.FtpBox.Size = New System.Drawing.Size(571, 378)
        Me.FtpBox.TabIndex = 16
        Me.FtpBox.TabStop = False
        Me.FtpBox.Text = "FTP-Zugang"
        '
        'PanelFtp
        '
        Me.PanelFtp.BackColor = System.Drawing.Color.White
        Me.PanelFtp.Controls.Add(Me.ZipPanel)
        Me.PanelFtp.Controls.Add(Me.SynchrontypFtp)
        Me.PanelFtp.Controls.Add(Me.LinkLabel1)
        Me.PanelFtp.Controls.Add(Me.FtpPasswort)
        Me.PanelFtp.Controls.Add(Me.FtpUser)
        Me.PanelFtp.Controls.Add(Me.FtpHost)
        Me.PanelFtp.Controls.Add(Me.Label8)
        Me.PanelFtp.Controls.Add(Me.GroupBoxTransfertyp)
        Me.PanelFtp.Controls.Add(Me.Label4)
        Me.PanelFtp.Controls.Add(Me.ftp_download_entpacken)
        Me.PanelFtp.Controls.Add(Me.FtpLöschen)
        Me.PanelFtp.Controls.Add(Me.Label5)
        Me.PanelFtp.Controls.Add(Me.GroupBox3)
        Me.PanelFtp.Controls.Add(Me.Label6)
        Me.PanelFtp.Controls.Add(Me.FtpTimeout)
        Me.PanelFtp.Controls.Add(Me.Label9)
        Me.PanelFtp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFtp.Location = New System.Drawing.Point(4, 20)
        Me.PanelFtp.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelFtp.Name = "PanelFtp"
        Me.HelpProvider2.SetShowHelp(Me.PanelFtp, True)
        Me.PanelFtp.Size = New System.Drawing.Size(563, 354)
        Me.PanelFtp.TabIndex = 31
        '
        'ZipPanel
        '
        Me.ZipPanel.Controls.Add(Me.ProjektUrl)
        Me.ZipPanel.Controls.Add(Me.Label12)
        Me.ZipPanel.Controls.Add(Me.FtpPacken)
        Me.ZipPanel.Controls.Add(Me.FtpZippen)
        Me.ZipPanel.Controls.Add(Me.Label10)
        Me.ZipPanel.Location = New System.Drawing.Point(4, 225)
        Me.ZipPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ZipPanel.Name = "ZipPanel"
        Me.ZipPanel.Size = New System.Drawing.Size(555, 60)
        Me.ZipPanel.TabIndex = 34
        '
        'ProjektUrl
        '
        Me.ProjektUrl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ProjektUrl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ProjektUrl.Location = New System.Drawing.Point(121, 32)
        Me.ProjektUrl.Margin = New System.Windows.Forms.Padding(4)
        Me.ProjektUrl.Name = "ProjektUrl"
        Me.HelpProvider2.SetShowHelp(Me.ProjektUrl, True)
        Me.ProjektUrl.Size = New System.Drawing.Size(423, 23)
        Me.ProjektUrl.TabIndex = 35
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(-3, 32)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, True)
        Me.Label12.Size = New System.Drawing.Size(92, 28)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Projekt-URL:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FtpPacken
        '
        Me.FtpPacken.AutoSize = True
        Me.FtpPacken.Location = New System.Drawing.Point(121, 6)
        Me.FtpPacken.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpPacken.Name = "FtpPacken"
        Me.FtpPacken.Size = New System.Drawing.Size(263, 21)
        Me.FtpPacken.TabIndex = 32
        Me.FtpPacken.Text = "Dateien pro Ordner als Paket senden"
        Me.FtpPacken.UseVisualStyleBackColor = True
        '
        'FtpZippen
        '
        Me.FtpZippen.AutoSize = True
        Me.FtpZippen.Location = New System.Drawing.Point(392, 6)
        Me.FtpZippen.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpZippen.Name = "FtpZippen"
        Me.HelpProvider1.SetShowHelp(Me.FtpZippen, True)
        Me.FtpZippen.Size = New System.Drawing.Size(152, 21)
        Me.FtpZippen.TabIndex = 32
        Me.FtpZippen.Text = "Paket komprimieren"
        Me.FtpZippen.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(-3, 7)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(108, 17)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Transfermodus:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SynchrontypFtp
        '
        Me.SynchrontypFtp.AutoSize = True
        Me.SynchrontypFtp.Location = New System.Drawing.Point(333, 101)
        Me.SynchrontypFtp.Margin = New System.Windows.Forms.Padding(4)
        Me.SynchrontypFtp.Name = "SynchrontypFtp"
        Me.HelpProvider2.SetShowHelp(Me.SynchrontypFtp, True)
        Me.SynchrontypFtp.Size = New System.Drawing.Size(53, 21)
        Me.SynchrontypFtp.TabIndex = 0
        Me.SynchrontypFtp.Text = "FTP"
        Me.SynchrontypFtp.UseVisualStyleBackColor = True
        Me.SynchrontypFtp.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(260, 68)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(276, 17)
        Me.LinkLabel1.TabIndex = 31
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Hinweise zur Speicherung von Passworten"
        '
        'FtpPasswort
        '
        Me.FtpPasswort.Location = New System.Drawing.Point(125, 64)
        Me.FtpPasswort.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpPasswort.Name = "FtpPasswort"
        Me.FtpPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.HelpProvider1.SetShowHelp(Me.FtpPasswort, True)
        Me.FtpPasswort.Size = New System.Drawing.Size(125, 23)
        Me.FtpPasswort.TabIndex = 21
        '
        'FtpUser
        '
        Me.FtpUser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FtpUser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.FtpUser.Location = New System.Drawing.Point(125, 32)
        Me.FtpUser.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpUser.Name = "FtpUser"
        Me.HelpProvider1.SetShowHelp(Me.FtpUser, True)
        Me.FtpUser.Size = New System.Drawing.Size(423, 23)
        Me.FtpUser.TabIndex = 19
        '
        'FtpHost
        '
        Me.FtpHost.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FtpHost.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.FtpHost.Location = New System.Drawing.Point(125, 4)
        Me.FtpHost.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpHost.Name = "FtpHost"
        Me.HelpProvider2.SetShowHelp(Me.FtpHost, True)
        Me.FtpHost.Size = New System.Drawing.Size(423, 23)
        Me.FtpHost.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(1, 95)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, True)
        Me.Label8.Size = New System.Drawing.Size(92, 28)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Timeout:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxTransfertyp
        '
        Me.GroupBoxTransfertyp.Controls.Add(Me.FtpTransfertypAscii)
        Me.GroupBoxTransfertyp.Controls.Add(Me.FtpTransfertypBinary)
        Me.GroupBoxTransfertyp.Location = New System.Drawing.Point(425, 135)
        Me.GroupBoxTransfertyp.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxTransfertyp.Name = "GroupBoxTransfertyp"
        Me.GroupBoxTransfertyp.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider2.SetShowHelp(Me.GroupBoxTransfertyp, True)
        Me.GroupBoxTransfertyp.Size = New System.Drawing.Size(123, 82)
        Me.GroupBoxTransfertyp.TabIndex = 30
        Me.GroupBoxTransfertyp.TabStop = False
        Me.GroupBoxTransfertyp.Text = "Transfertyp"
        '
        'FtpTransfertypAscii
        '
        Me.FtpTransfertypAscii.AutoSize = True
        Me.FtpTransfertypAscii.Location = New System.Drawing.Point(20, 52)
        Me.FtpTransfertypAscii.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpTransfertypAscii.Name = "FtpTransfertypAscii"
        Me.FtpTransfertypAscii.Size = New System.Drawing.Size(59, 21)
        Me.FtpTransfertypAscii.TabIndex = 32
        Me.FtpTransfertypAscii.Text = "ASCII"
        Me.FtpTransfertypAscii.UseVisualStyleBackColor = True
        '
        'FtpTransfertypBinary
        '
        Me.FtpTransfertypBinary.AutoSize = True
        Me.FtpTransfertypBinary.Checked = True
        Me.FtpTransfertypBinary.Location = New System.Drawing.Point(20, 23)
        Me.FtpTransfertypBinary.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpTransfertypBinary.Name = "FtpTransfertypBinary"
        Me.FtpTransfertypBinary.Size = New System.Drawing.Size(59, 21)
        Me.FtpTransfertypBinary.TabIndex = 31
        Me.FtpTransfertypBinary.TabStop = True
        Me.FtpTransfertypBinary.Text = "Binär"
        Me.FtpTransfertypBinary.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(1, 4)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(92, 28)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Host:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ftp_download_entpacken
        '
        Me.ftp_download_entpacken.AutoSize = True
        Me.ftp_download_entpacken.Location = New System.Drawing.Point(125, 321)
        Me.ftp_download_entpacken.Margin = New System.Windows.Forms.Padding(4)
        Me.ftp_download_entpacken.Name = "ftp_download_entpacken"
        Me.ftp_download_entpacken.Size = New System.Drawing.Size(304, 21)
        Me.ftp_download_entpacken.TabIndex = 26
        Me.ftp_download_entpacken.Text = "ZIP-Dateien nach dem Download entpacken"
        Me.ftp_download_entpacken.UseVisualStyleBackColor = True
        '
        'FtpLöschen
        '
        Me.FtpLöschen.AutoSize = True
        Me.FtpLöschen.Location = New System.Drawing.Point(125, 293)
        Me.FtpLöschen.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpLöschen.Name = "FtpLöschen"
        Me.HelpProvider1.SetShowHelp(Me.FtpLöschen, True)
        Me.FtpLöschen.Size = New System.Drawing.Size(416, 21)
        Me.FtpLöschen.TabIndex = 26
        Me.FtpLöschen.Text = "nicht vorhandene lokale Dateien auf dem FTP-Server löschen"
        Me.FtpLöschen.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(1, 32)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(92, 28)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Benutzer:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SFTPModus)
        Me.GroupBox3.Controls.Add(Me.FtpConnectmodePassiv)
        Me.GroupBox3.Controls.Add(Me.FtpConnectmodeActiv)
        Me.GroupBox3.Controls.Add(Me.LabelPort)
        Me.GroupBox3.Controls.Add(Me.FtpPort)
        Me.GroupBox3.Location = New System.Drawing.Point(125, 135)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, True)
        Me.GroupBox3.Size = New System.Drawing.Size(292, 82)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "FTP-Modus"
        '
        'SFTPModus
        '
        Me.SFTPModus.AutoSize = True
        Me.SFTPModus.Location = New System.Drawing.Point(8, 23)
        Me.SFTPModus.Margin = New System.Windows.Forms.Padding(4)
        Me.SFTPModus.Name = "SFTPModus"
        Me.HelpProvider1.SetShowHelp(Me.SFTPModus, True)
        Me.SFTPModus.Size = New System.Drawing.Size(53, 21)
        Me.SFTPModus.TabIndex = 33
        Me.SFTPModus.Text = "SFT"
        Me.SFTPModus.UseVisualStyleBackColor = True
        '
        'FtpConnectmodePassiv
        '
        Me.FtpConnectmodePassiv.AutoSize = True
        Me.FtpConnectmodePassiv.Location = New System.Drawing.Point(8, 51)
        Me.FtpConnectmodePassiv.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpConnectmodePassiv.Name = "FtpConnectmodePassiv"
        Me.FtpConnectmodePassiv.Size = New System.Drawing.Size(67, 21)
        Me.FtpConnectmodePassiv.TabIndex = 29
        Me.FtpConnectmodePassiv.Text = "Passiv"
        Me.FtpConnectmodePassiv.UseVisualStyleBackColor = True
        '
        'FtpConnectmodeActiv
        '
        Me.FtpConnectmodeActiv.AutoSize = True
        Me.FtpConnectmodeActiv.Checked = True
        Me.FtpConnectmodeActiv.Location = New System.Drawing.Point(83, 51)
        Me.FtpConnectmodeActiv.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpConnectmodeActiv.Name = "FtpConnectmodeActiv"
        Me.FtpConnectmodeActiv.Size = New System.Drawing.Size(56, 21)
        Me.FtpConnectmodeActiv.TabIndex = 28
        Me.FtpConnectmodeActiv.TabStop = True
        Me.FtpConnectmodeActiv.Text = "Aktiv"
        Me.FtpConnectmodeActiv.UseVisualStyleBackColor = True
        '
        'LabelPort
        '
        Me.LabelPort.Location = New System.Drawing.Point(147, 47)
        Me.LabelPort.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelPort.Name = "LabelPort"
        Me.LabelPort.Size = New System.Drawing.Size(53, 28)
        Me.LabelPort.TabIndex = 22
        Me.LabelPort.Text = "Port:"
        Me.LabelPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(1, 62)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, True)
        Me.Label6.Size = New System.Drawing.Size(92, 28)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Passwort:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FtpTimeout
        '
        Me.FtpTimeout.Location = New System.Drawing.Point(125, 96)
        Me.FtpTimeout.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpTimeout.Name = "FtpTimeout"
        Me.HelpProvider2.SetShowHelp(Me.FtpTimeout, True)
        Me.FtpTimeout.Size = New System.Drawing.Size(35, 23)
        Me.FtpTimeout.TabIndex = 25
        Me.FtpTimeout.Text = "15"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(169, 94)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, True)
        Me.Label9.Size = New System.Drawing.Size(39, 28)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "sek."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FtpSetDatePanel
        '
        Me.FtpSetDatePanel.BackColor = System.Drawing.Color.White
        Me.FtpSetDatePanel.Controls.Add(Me.FtpSetEqualDate)
        Me.FtpSetDatePanel.Controls.Add(Me.LinkLabel2)
        Me.FtpSetDatePanel.Controls.Add(Me.FtpSetOriginalDate)
        Me.FtpSetDatePanel.Controls.Add(Me.FtpSetUploadDate)
        Me.FtpSetDatePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FtpSetDatePanel.Location = New System.Drawing.Point(0, 378)
        Me.FtpSetDatePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpSetDatePanel.Name = "FtpSetDatePanel"
        Me.FtpSetDatePanel.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider2.SetShowHelp(Me.FtpSetDatePanel, True)
        Me.FtpSetDatePanel.Size = New System.Drawing.Size(571, 148)
        Me.FtpSetDatePanel.TabIndex = 33
        Me.FtpSetDatePanel.TabStop = False
        Me.FtpSetDatePanel.Text = "Dateidatum"
        '
        'FtpSetEqualDate
        '
        Me.FtpSetEqualDate.AutoSize = True
        Me.FtpSetEqualDate.Location = New System.Drawing.Point(9, 103)
        Me.FtpSetEqualDate.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpSetEqualDate.Name = "FtpSetEqualDate"
        Me.FtpSetEqualDate.Size = New System.Drawing.Size(321, 21)
        Me.FtpSetEqualDate.TabIndex = 33
        Me.FtpSetEqualDate.Text = "alle Dateien erhalten das selbe Upload-Datum "
        Me.FtpSetEqualDate.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(5, 55)
        Me.LinkLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(483, 17)
        Me.LinkLabel2.TabIndex = 33
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Optionen werden nicht von jedem FTP-Server in vollem Umfang  unterstützt"
        '
        'FtpSetOriginalDate
        '
        Me.FtpSetOriginalDate.AutoSize = True
        Me.FtpSetOriginalDate.Location = New System.Drawing.Point(9, 75)
        Me.FtpSetOriginalDate.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpSetOriginalDate.Name = "FtpSetOriginalDate"
        Me.FtpSetOriginalDate.Size = New System.Drawing.Size(308, 21)
        Me.FtpSetOriginalDate.TabIndex = 32
        Me.FtpSetOriginalDate.Text = "Original-Dateidatum beim Upload übergeben"
        Me.FtpSetOriginalDate.UseVisualStyleBackColor = True
        '
        'FtpSetUploadDate
        '
        Me.FtpSetUploadDate.AutoSize = True
        Me.FtpSetUploadDate.Checked = True
        Me.FtpSetUploadDate.Location = New System.Drawing.Point(9, 23)
        Me.FtpSetUploadDate.Margin = New System.Windows.Forms.Padding(4)
        Me.FtpSetUploadDate.Name = "FtpSetUploadDate"
        Me.FtpSetUploadDate.Size = New System.Drawing.Size(259, 21)
        Me.FtpSetUploadDate.TabIndex = 31
        Me.FtpSetUploadDate.TabStop = True
        Me.FtpSetUploadDate.Text = "Dateidatum des Uploads beibehalten"
        Me.FtpSetUploadDate.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.White
        Me.OK_Button.Location = New System.Drawing.Point(16, 9)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 33
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.White
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(113, 9)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 34
        Me.Cancel_Button.Text = "Abbrechen"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(7, 4, 7, 6)
        Me.Panel1.Size = New System.Drawing.Size(1104, 536)
        Me.Panel1.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.FtpSetDatePanel)
        Me.Panel3.Controls.Add(Me.FtpBox)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(526, 4)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(571, 526)
        Me.Panel3.TabIndex = 35
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(519, 4)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(7, 526)
        Me.Panel4.TabIndex = 36
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.OptionsBox)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(7, 4)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(512, 526)
        Me.Panel2.TabIndex = 34
        '
        'Fehlerhinweise
        '
        Me.Fehlerhinweise.BackColor = System.Drawing.Color.Transparent
        Me.Fehlerhinweise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fehlerhinweise.ForeColor = System.Drawing.Color.Red
        Me.Fehlerhinweise.Location = New System.Drawing.Point(4, 4)
        Me.Fehlerhinweise.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Fehlerhinweise.Name = "Fehlerhinweise"
        Me.Fehlerhinweise.Size = New System.Drawing.Size(317, 39)
        Me.Fehlerhinweise.TabIndex = 10
        Me.Fehlerhinweise.Text = "Halten Sie den Mauszeige über die Fehlersymbole für weitere Informationen"
        Me.Fehlerhinweise.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Fehlerhinweise.Visible = False
        '
        'ImageListProfile
        '
        Leerbilder(Me.ImageListProfile, 46)
        Me.ImageListProfile.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListProfile.Images.SetKeyName(0, "stop.gif")
        Me.ImageListProfile.Images.SetKeyName(1, "stop.gif")
        Me.ImageListProfile.Images.SetKeyName(2, "root.jpg")
        Me.ImageListProfile.Images.SetKeyName(3, "root.jpg")
        Me.ImageListProfile.Images.SetKeyName(4, "SynchronGruppe1.jpg")
        Me.ImageListProfile.Images.SetKeyName(5, "SynchronGruppe2.jpg")
        Me.ImageListProfile.Images.SetKeyName(6, "Synchron1.jpg")
        Me.ImageListProfile.Images.SetKeyName(7, "Synchron2.jpg")
        Me.ImageListProfile.Images.SetKeyName(8, "SynchronAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(9, "SynchronAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(10, "SynchronKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(11, "SynchronKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(12, "SynchronGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(13, "SynchronGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(14, "SynchronAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(15, "SynchronAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(16, "SynchronAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(17, "SynchronAbsolutGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(18, "AbgleichGruppe1.jpg")
        Me.ImageListProfile.Images.SetKeyName(19, "AbgleichGruppe2.jpg")
        Me.ImageListProfile.Images.SetKeyName(20, "Abgleich1.jpg")
        Me.ImageListProfile.Images.SetKeyName(21, "Abgleich2.jpg")
        Me.ImageListProfile.Images.SetKeyName(22, "AbgleichAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(23, "AbgleichAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(24, "AbgleichKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(25, "AbgleichKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(26, "AbgleichGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(27, "AbgleichGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(28, "AbgleichAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(29, "AbgleichAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(30, "AbgleichAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(31, "AbgleichAbsolutGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(32, "FtpGruppe1.jpg")
        Me.ImageListProfile.Images.SetKeyName(33, "FtpGruppe2.jpg")
        Me.ImageListProfile.Images.SetKeyName(34, "FTP1.jpg")
        Me.ImageListProfile.Images.SetKeyName(35, "FTP2.jpg")
        Me.ImageListProfile.Images.SetKeyName(36, "FTPAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(37, "FTPAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(38, "FTPKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(39, "FTPKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(40, "FTPGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(41, "FTPGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(42, "FTPAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(43, "FTPAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(44, "FTPAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(45, "FTPAbsolutGross2.jpg")
        '
        'PanelButton
        '
        Me.PanelButton.BackgroundImage = Global.FileLogger.My.Resources.Resources.HintergrundDialog
        Me.PanelButton.Controls.Add(Me.Panel5)
        Me.PanelButton.Controls.Add(Me.Fehlerhinweise)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(0, 536)
        Me.PanelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(1104, 44)
        Me.PanelButton.TabIndex = 1000
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.Cancel_Button)
        Me.Panel5.Controls.Add(Me.OK_Button)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(891, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(213, 44)
        Me.Panel5.TabIndex = 1001
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "https://www.help.example/Programmfunktionen/Profile_fuer_Synchronisationen.htm"
        '
        'HelpProvider2
        '
        Me.HelpProvider2.HelpNamespace = "https://www.help.example/Programmfunktionen/Profile_fuer_FTP_Uploads.htm"
        '
        'SecureFTPConnection
        '
        Me.SecureFTPConnection.DefaultSyncRules.FilterCallback = Nothing
        Me.SecureFTPConnection.LicenseKey = "YOUR-LICENSE-KEY"
        Me.SecureFTPConnection.LicenseOwner = "YOUR-LICENSE-OWNER"
        Me.SecureFTPConnection.ParentControl = Me
        '
        'ProfilForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.FileLogger.My.Resources.Resources.Verlauf
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1104, 580)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelButton)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProfilForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profileinstellungen"
        Me.OptionsBox.ResumeLayout(False)
        Me.OptionsBox.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.FtpBox.ResumeLayout(False)
        Me.PanelFtp.ResumeLayout(False)
        Me.PanelFtp.PerformLayout()
        Me.ZipPanel.ResumeLayout(False)
        Me.ZipPanel.PerformLayout()
        Me.GroupBoxTransfertyp.ResumeLayout(False)
        Me.GroupBoxTransfertyp.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.FtpSetDatePanel.ResumeLayout(False)
        Me.FtpSetDatePanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OptionsBox As System.Windows.Forms.GroupBox
    Friend WithEvents Profilname As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Quellordner As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Zielordner As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OrdnerDialogRechts As System.Windows.Forms.Button
    Friend WithEvents OrdnerDialogLinks As System.Windows.Forms.Button
    Friend WithEvents FtpBox As System.Windows.Forms.GroupBox
    Friend WithEvents FtpHost As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FtpConnectmodePassiv As System.Windows.Forms.RadioButton
    Friend WithEvents FtpConnectmodeActiv As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxTransfertyp As System.Windows.Forms.GroupBox
    Friend WithEvents FtpTransfertypAscii As System.Windows.Forms.RadioButton
    Friend WithEvents FtpTransfertypBinary As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FtpPort As System.Windows.Forms.TextBox
    Friend WithEvents LabelPort As System.Windows.Forms.Label
    Friend WithEvents FtpPasswort As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents FtpUser As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FtpTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents schreibweise2 As System.Windows.Forms.RadioButton
    Friend WithEvents schreibweise1 As System.Windows.Forms.RadioButton
    Friend WithEvents schreibweise0 As System.Windows.Forms.RadioButton
    Friend WithEvents FtpLöschen As System.Windows.Forms.CheckBox
    Friend WithEvents ordnerabsolut As System.Windows.Forms.CheckBox
    Friend WithEvents ignorieren As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Fehlerhinweise As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ImageListProfile As System.Windows.Forms.ImageList
    Friend WithEvents rekursiv As System.Windows.Forms.CheckBox
    Friend WithEvents PanelButton As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SynchrontypFtp As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFtp As System.Windows.Forms.Panel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents HelpProvider2 As System.Windows.Forms.HelpProvider
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents FtpSetDatePanel As System.Windows.Forms.GroupBox
    Friend WithEvents FtpSetOriginalDate As System.Windows.Forms.RadioButton
    Friend WithEvents FtpSetUploadDate As System.Windows.Forms.RadioButton
    Friend WithEvents FtpSetEqualDate As System.Windows.Forms.RadioButton
    Friend WithEvents LockDatei As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents FtpZippen As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ZipPanel As System.Windows.Forms.Panel
    Friend WithEvents FtpPacken As System.Windows.Forms.CheckBox
    Friend WithEvents ftp_download_entpacken As System.Windows.Forms.CheckBox
    Friend WithEvents LockDateiName As System.Windows.Forms.TextBox
    Friend WithEvents ProjektUrl As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SecureFTPConnection As EnterpriseDT.Net.Ftp.SecureFTPConnection
    Friend WithEvents SFTPModus As System.Windows.Forms.CheckBox
End Class
