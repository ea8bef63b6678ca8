Partial Class myVerknüpfung
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myVerknüpfung))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProfilIdListeAlternativ = New System.Windows.Forms.ComboBox()
        Me.ProfilIdListe = New System.Windows.Forms.ComboBox()
        Me.profil = New System.Windows.Forms.TextBox()
        Me.VerknüpfungDateiname = New System.Windows.Forms.TextBox()
        Me.ProfilAlternativ = New System.Windows.Forms.TextBox()
        Me.profiltyp = New System.Windows.Forms.TextBox()
        Me.Database = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Profilname = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelUhr = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TimerMo = New System.Windows.Forms.CheckBox()
        Me.TimerFr = New System.Windows.Forms.CheckBox()
        Me.TimerDo = New System.Windows.Forms.CheckBox()
        Me.TimerSa = New System.Windows.Forms.CheckBox()
        Me.TimerDi = New System.Windows.Forms.CheckBox()
        Me.TimerMi = New System.Windows.Forms.CheckBox()
        Me.TimerSo = New System.Windows.Forms.CheckBox()
        Me.TimerWait = New System.Windows.Forms.NumericUpDown()
        Me.Zeit = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Timer = New System.Windows.Forms.CheckBox()
        Me.Generationen = New System.Windows.Forms.NumericUpDown()
        Me.Email = New System.Windows.Forms.CheckBox()
        Me.EmailGruppe = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.FehlerLogSeparat = New System.Windows.Forms.CheckBox()
        Me.Freespace = New System.Windows.Forms.CheckBox()
        Me.LogfileSizePanel = New System.Windows.Forms.Panel()
        Me.LogfileSize = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.AnhangLogfile = New System.Windows.Forms.CheckBox()
        Me.FreespacePanel = New System.Windows.Forms.Panel()
        Me.FreespaceValue = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.smptmail = New System.Windows.Forms.CheckBox()
        Me.EmailTo2Error = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.EmailTo1 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.EmailTo2 = New System.Windows.Forms.TextBox()
        Me.testmail = New System.Windows.Forms.LinkLabel()
        Me.GroupBoxSMTP = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Passwort = New System.Windows.Forms.TextBox()
        Me.SmtpServer = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.User = New System.Windows.Forms.TextBox()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PanelUrl = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.URL2 = New System.Windows.Forms.TextBox()
        Me.URLVorher = New System.Windows.Forms.TextBox()
        Me.URL = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.URL2Wait = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.URLWait = New System.Windows.Forms.NumericUpDown()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.URLVorherWait = New System.Windows.Forms.NumericUpDown()
        Me.ShutdownBox = New System.Windows.Forms.Panel()
        Me.LabelNach = New System.Windows.Forms.Label()
        Me.ShutdownValue = New System.Windows.Forms.NumericUpDown()
        Me.LabelSekunden = New System.Windows.Forms.Label()
        Me.Shutdown = New System.Windows.Forms.CheckBox()
        Me.ProfilListeAlternativ = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ProfilListe = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Autostart = New System.Windows.Forms.CheckBox()
        Me.IgnoreFalse = New System.Windows.Forms.CheckBox()
        Me.USBLaufwerk = New System.Windows.Forms.CheckBox()
        Me.DirectCopy1 = New System.Windows.Forms.CheckBox()
        Me.Killdir = New System.Windows.Forms.CheckBox()
        Me.USBPanel = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AutoOpen = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Spiegelung = New System.Windows.Forms.Panel()
        Me.PanelGenerationenFullHDReserve = New System.Windows.Forms.Panel()
        Me.generationenfullhdreserve = New System.Windows.Forms.NumericUpDown()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GenerationenAnlegen = New System.Windows.Forms.RadioButton()
        Me.generationenfullhd = New System.Windows.Forms.RadioButton()
        Me.DirectCopy = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.PanelDrives = New System.Windows.Forms.Panel()
        Me.DriveAround = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Drives = New System.Windows.Forms.TextBox()
        Me.PräfixPanel = New System.Windows.Forms.Panel()
        Me.GenerationUmbenennen = New System.Windows.Forms.CheckBox()
        Me.SuffixIsRoot = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GenerationPräfix = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.LabelUhr.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TimerWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Generationen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EmailGruppe.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.LogfileSizePanel.SuspendLayout()
        CType(Me.LogfileSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FreespacePanel.SuspendLayout()
        CType(Me.FreespaceValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSMTP.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.PanelUrl.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.URL2Wait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.URLWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.URLVorherWait, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ShutdownBox.SuspendLayout()
        CType(Me.ShutdownValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.USBPanel.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Spiegelung.SuspendLayout()
        Me.PanelGenerationenFullHDReserve.SuspendLayout()
        CType(Me.generationenfullhdreserve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.PanelDrives.SuspendLayout()
        Me.PräfixPanel.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(348, 8)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.TabStop = False
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(445, 8)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Controls.Add(Me.ProfilIdListeAlternativ)
        Me.Panel1.Controls.Add(Me.OK_Button)
        Me.Panel1.Controls.Add(Me.ProfilIdListe)
        Me.Panel1.Controls.Add(Me.profil)
        Me.Panel1.Controls.Add(Me.VerknüpfungDateiname)
        Me.Panel1.Controls.Add(Me.ProfilAlternativ)
        Me.Panel1.Controls.Add(Me.profiltyp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 619)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(545, 44)
        Me.Panel1.TabIndex = 4
        '
        'ProfilIdListeAlternativ
        '
        Me.ProfilIdListeAlternativ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfilIdListeAlternativ.FormattingEnabled = True
        Me.ProfilIdListeAlternativ.Location = New System.Drawing.Point(68, 15)
        Me.ProfilIdListeAlternativ.Margin = New System.Windows.Forms.Padding(4)
        Me.ProfilIdListeAlternativ.Name = "ProfilIdListeAlternativ"
        Me.ProfilIdListeAlternativ.Size = New System.Drawing.Size(57, 24)
        Me.ProfilIdListeAlternativ.TabIndex = 9
        Me.ProfilIdListeAlternativ.Visible = False
        '
        'ProfilIdListe
        '
        Me.ProfilIdListe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfilIdListe.FormattingEnabled = True
        Me.ProfilIdListe.Location = New System.Drawing.Point(4, 15)
        Me.ProfilIdListe.Margin = New System.Windows.Forms.Padding(4)
        Me.ProfilIdListe.Name = "ProfilIdListe"
        Me.ProfilIdListe.Size = New System.Drawing.Size(57, 24)
        Me.ProfilIdListe.TabIndex = 9
        Me.ProfilIdListe.Visible = False
        '
        'profil
        '
        Me.profil.Location = New System.Drawing.Point(144, 16)
        Me.profil.Margin = New System.Windows.Forms.Padding(4)
        Me.profil.Name = "profil"
        Me.profil.Size = New System.Drawing.Size(45, 23)
        Me.profil.TabIndex = 4
        Me.profil.Visible = False
        '
        'VerknüpfungDateiname
        '
        Me.VerknüpfungDateiname.Location = New System.Drawing.Point(265, 16)
        Me.VerknüpfungDateiname.Margin = New System.Windows.Forms.Padding(4)
        Me.VerknüpfungDateiname.Name = "VerknüpfungDateiname"
        Me.VerknüpfungDateiname.Size = New System.Drawing.Size(45, 23)
        Me.VerknüpfungDateiname.TabIndex = 4
        Me.VerknüpfungDateiname.Visible = False
        '
        'ProfilAlternativ
        '
        Me.ProfilAlternativ.Location = New System.Drawing.Point(211, 16)
        Me.ProfilAlternativ.Margin = New System.Windows.Forms.Padding(4)
        Me.ProfilAlternativ.Name = "ProfilAlternativ"
        Me.ProfilAlternativ.Size = New System.Drawing.Size(45, 23)
        Me.ProfilAlternativ.TabIndex = 4
        Me.ProfilAlternativ.Visible = False
        '
        'profiltyp
        '
        Me.profiltyp.Location = New System.Drawing.Point(189, 8)
        Me.profiltyp.Margin = New System.Windows.Forms.Padding(4)
        Me.profiltyp.Name = "profiltyp"
        Me.profiltyp.Size = New System.Drawing.Size(45, 23)
        Me.profiltyp.TabIndex = 4
        Me.profiltyp.Visible = False
        '
        'Database
        '
        Me.Database.Location = New System.Drawing.Point(449, 481)
        Me.Database.Margin = New System.Windows.Forms.Padding(4)
        Me.Database.Name = "Database"
        Me.Database.Size = New System.Drawing.Size(56, 23)
        Me.Database.TabIndex = 12
        Me.Database.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.Profilname)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(545, 39)
        Me.Panel5.TabIndex = 7
        '
        'Profilname
        '
        Me.Profilname.Location = New System.Drawing.Point(87, 7)
        Me.Profilname.Margin = New System.Windows.Forms.Padding(4)
        Me.Profilname.Name = "Profilname"
        Me.Profilname.Size = New System.Drawing.Size(433, 23)
        Me.Profilname.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 9)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 21)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Name/Titel:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelUhr
        '
        Me.LabelUhr.Controls.Add(Me.GroupBox1)
        Me.LabelUhr.Controls.Add(Me.TimerWait)
        Me.LabelUhr.Controls.Add(Me.Zeit)
        Me.LabelUhr.Controls.Add(Me.Label15)
        Me.LabelUhr.Controls.Add(Me.Label3)
        Me.LabelUhr.Controls.Add(Me.Label16)
        Me.LabelUhr.Controls.Add(Me.Label17)
        Me.LabelUhr.Location = New System.Drawing.Point(60, 43)
        Me.LabelUhr.Margin = New System.Windows.Forms.Padding(4)
        Me.LabelUhr.Name = "LabelUhr"
        Me.HelpProvider.SetShowHelp(Me.LabelUhr, True)
        Me.LabelUhr.Size = New System.Drawing.Size(383, 194)
        Me.LabelUhr.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TimerMo)
        Me.GroupBox1.Controls.Add(Me.TimerFr)
        Me.GroupBox1.Controls.Add(Me.TimerDo)
        Me.GroupBox1.Controls.Add(Me.TimerSa)
        Me.GroupBox1.Controls.Add(Me.TimerDi)
        Me.GroupBox1.Controls.Add(Me.TimerMi)
        Me.GroupBox1.Controls.Add(Me.TimerSo)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(352, 123)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Wochentage"
        '
        'TimerMo
        '
        Me.TimerMo.AutoSize = True
        Me.TimerMo.Checked = True
        Me.TimerMo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerMo.Location = New System.Drawing.Point(15, 23)
        Me.TimerMo.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerMo.Name = "TimerMo"
        Me.HelpProvider.SetShowHelp(Me.TimerMo, True)
        Me.TimerMo.Size = New System.Drawing.Size(74, 21)
        Me.TimerMo.TabIndex = 7
        Me.TimerMo.Text = "Montag"
        Me.TimerMo.UseVisualStyleBackColor = True
        '
        'TimerFr
        '
        Me.TimerFr.AutoSize = True
        Me.TimerFr.Checked = True
        Me.TimerFr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerFr.Location = New System.Drawing.Point(135, 52)
        Me.TimerFr.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerFr.Name = "TimerFr"
        Me.HelpProvider.SetShowHelp(Me.TimerFr, True)
        Me.TimerFr.Size = New System.Drawing.Size(71, 21)
        Me.TimerFr.TabIndex = 11
        Me.TimerFr.Text = "Freitag"
        Me.TimerFr.UseVisualStyleBackColor = True
        '
        'TimerDo
        '
        Me.TimerDo.AutoSize = True
        Me.TimerDo.Checked = True
        Me.TimerDo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerDo.Location = New System.Drawing.Point(15, 52)
        Me.TimerDo.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerDo.Name = "TimerDo"
        Me.HelpProvider.SetShowHelp(Me.TimerDo, True)
        Me.TimerDo.Size = New System.Drawing.Size(101, 21)
        Me.TimerDo.TabIndex = 10
        Me.TimerDo.Text = "Donnerstag"
        Me.TimerDo.UseVisualStyleBackColor = True
        '
        'TimerSa
        '
        Me.TimerSa.AutoSize = True
        Me.TimerSa.Checked = True
        Me.TimerSa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerSa.Location = New System.Drawing.Point(245, 52)
        Me.TimerSa.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerSa.Name = "TimerSa"
        Me.HelpProvider.SetShowHelp(Me.TimerSa, True)
        Me.TimerSa.Size = New System.Drawing.Size(82, 21)
        Me.TimerSa.TabIndex = 12
        Me.TimerSa.Text = "Samstag"
        Me.TimerSa.UseVisualStyleBackColor = True
        '
        'TimerDi
        '
        Me.TimerDi.AutoSize = True
        Me.TimerDi.Checked = True
        Me.TimerDi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerDi.Location = New System.Drawing.Point(135, 23)
        Me.TimerDi.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerDi.Name = "TimerDi"
        Me.HelpProvider.SetShowHelp(Me.TimerDi, True)
        Me.TimerDi.Size = New System.Drawing.Size(83, 21)
        Me.TimerDi.TabIndex = 8
        Me.TimerDi.Text = "Dienstag"
        Me.TimerDi.UseVisualStyleBackColor = True
        '
        'TimerMi
        '
        Me.TimerMi.AutoSize = True
        Me.TimerMi.Checked = True
        Me.TimerMi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerMi.Location = New System.Drawing.Point(245, 23)
        Me.TimerMi.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerMi.Name = "TimerMi"
        Me.HelpProvider.SetShowHelp(Me.TimerMi, True)
        Me.TimerMi.Size = New System.Drawing.Size(81, 21)
        Me.TimerMi.TabIndex = 9
        Me.TimerMi.Text = "Mittwoch"
        Me.TimerMi.UseVisualStyleBackColor = True
        '
        'TimerSo
        '
        Me.TimerSo.AutoSize = True
        Me.TimerSo.Checked = True
        Me.TimerSo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TimerSo.Location = New System.Drawing.Point(15, 80)
        Me.TimerSo.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerSo.Name = "TimerSo"
        Me.HelpProvider.SetShowHelp(Me.TimerSo, True)
        Me.TimerSo.Size = New System.Drawing.Size(80, 21)
        Me.TimerSo.TabIndex = 13
        Me.TimerSo.Text = "Sonntag"
        Me.TimerSo.UseVisualStyleBackColor = True
        '
        'TimerWait
        '
        Me.TimerWait.Location = New System.Drawing.Point(143, 32)
        Me.TimerWait.Margin = New System.Windows.Forms.Padding(4)
        Me.TimerWait.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.TimerWait.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimerWait.Name = "TimerWait"
        Me.HelpProvider.SetShowHelp(Me.TimerWait, True)
        Me.TimerWait.Size = New System.Drawing.Size(75, 23)
        Me.TimerWait.TabIndex = 14
        Me.TimerWait.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TimerWait.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Zeit
        '
        Me.Zeit.CustomFormat = "HH:mm"
        Me.Zeit.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Zeit.Location = New System.Drawing.Point(143, 4)
        Me.Zeit.Margin = New System.Windows.Forms.Padding(4)
        Me.Zeit.MaxDate = New Date(2999, 12, 31, 23, 59, 0, 0)
        Me.Zeit.Name = "Zeit"
        Me.HelpProvider.SetShowHelp(Me.Zeit, True)
        Me.Zeit.ShowUpDown = True
        Me.Zeit.Size = New System.Drawing.Size(73, 23)
        Me.Zeit.TabIndex = 5
        Me.Zeit.Value = New Date(2007, 8, 14, 0, 0, 0, 0)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 34)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.HelpProvider.SetShowHelp(Me.Label15, True)
        Me.Label15.Size = New System.Drawing.Size(127, 17)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Warteschleife max."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.HelpProvider.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(80, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Startzeit ab"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(225, 34)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.HelpProvider.SetShowHelp(Me.Label16, True)
        Me.Label16.Size = New System.Drawing.Size(61, 17)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Stunden"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(225, 9)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.HelpProvider.SetShowHelp(Me.Label17, True)
        Me.Label17.Size = New System.Drawing.Size(31, 17)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Uhr"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer
        '
        Me.Timer.AutoSize = True
        Me.Timer.Location = New System.Drawing.Point(11, 15)
        Me.Timer.Margin = New System.Windows.Forms.Padding(4)
        Me.Timer.Name = "Timer"
        Me.HelpProvider.SetShowHelp(Me.Timer, True)
        Me.Timer.Size = New System.Drawing.Size(82, 21)
        Me.Timer.TabIndex = 3
        Me.Timer.Text = "Timerjob"
        Me.Timer.UseVisualStyleBackColor = True
        '
        'Generationen
        '
        Me.Generationen.Location = New System.Drawing.Point(188, 43)
        Me.Generationen.Margin = New System.Windows.Forms.Padding(4)
        Me.Generationen.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.Generationen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Generationen.Name = "Generationen"
        Me.HelpProvider.SetShowHelp(Me.Generationen, True)
        Me.Generationen.Size = New System.Drawing.Size(57, 23)
        Me.Generationen.TabIndex = 5
        Me.Generationen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Generationen.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Email
        '
        Me.Email.AutoSize = True
        Me.Email.Location = New System.Drawing.Point(11, 15)
        Me.Email.Margin = New System.Windows.Forms.Padding(4)
        Me.Email.Name = "Email"
        Me.HelpProvider.SetShowHelp(Me.Email, True)
        Me.Email.Size = New System.Drawing.Size(281, 21)
        Me.Email.TabIndex = 3
        Me.Email.Text = "nach Synchronisation E-Mail versenden "
        Me.Email.UseVisualStyleBackColor = True
        '
        'EmailGruppe
        '
        Me.EmailGruppe.Controls.Add(Me.GroupBox5)
        Me.EmailGruppe.Controls.Add(Me.smptmail)
        Me.EmailGruppe.Controls.Add(Me.EmailTo2Error)
        Me.EmailGruppe.Controls.Add(Me.Label8)
        Me.EmailGruppe.Controls.Add(Me.EmailTo1)
        Me.EmailGruppe.Controls.Add(Me.Label9)
        Me.EmailGruppe.Controls.Add(Me.EmailTo2)
        Me.EmailGruppe.Controls.Add(Me.testmail)
        Me.EmailGruppe.Controls.Add(Me.GroupBoxSMTP)
        Me.EmailGruppe.Enabled = False
        Me.EmailGruppe.Location = New System.Drawing.Point(53, 43)
        Me.EmailGruppe.Margin = New System.Windows.Forms.Padding(4)
        Me.EmailGruppe.Name = "EmailGruppe"
        Me.HelpProvider.SetShowHelp(Me.EmailGruppe, True)
        Me.EmailGruppe.Size = New System.Drawing.Size(448, 402)
        Me.EmailGruppe.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.FehlerLogSeparat)
        Me.GroupBox5.Controls.Add(Me.Freespace)
        Me.GroupBox5.Controls.Add(Me.LogfileSizePanel)
        Me.GroupBox5.Controls.Add(Me.AnhangLogfile)
        Me.GroupBox5.Controls.Add(Me.FreespacePanel)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 276)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(429, 117)
        Me.GroupBox5.TabIndex = 36
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Optionen"
        '
        'FehlerLogSeparat
        '
        Me.FehlerLogSeparat.AutoSize = True
        Me.FehlerLogSeparat.Location = New System.Drawing.Point(12, 23)
        Me.FehlerLogSeparat.Margin = New System.Windows.Forms.Padding(4)
        Me.FehlerLogSeparat.Name = "FehlerLogSeparat"
        Me.HelpProvider.SetShowHelp(Me.FehlerLogSeparat, True)
        Me.FehlerLogSeparat.Size = New System.Drawing.Size(280, 21)
        Me.FehlerLogSeparat.TabIndex = 17
        Me.FehlerLogSeparat.Text = "separate E-Mail bei Fehlern verschicken"
        Me.FehlerLogSeparat.UseVisualStyleBackColor = True
        '
        'Freespace
        '
        Me.Freespace.AutoSize = True
        Me.Freespace.Location = New System.Drawing.Point(12, 85)
        Me.Freespace.Margin = New System.Windows.Forms.Padding(4)
        Me.Freespace.Name = "Freespace"
        Me.HelpProvider.SetShowHelp(Me.Freespace, True)
        Me.Freespace.Size = New System.Drawing.Size(197, 21)
        Me.Freespace.TabIndex = 17
        Me.Freespace.Text = "Warnung wenn weniger als"
        Me.Freespace.UseVisualStyleBackColor = True
        '
        'LogfileSizePanel
        '
        Me.LogfileSizePanel.Controls.Add(Me.LogfileSize)
        Me.LogfileSizePanel.Controls.Add(Me.Label18)
        Me.LogfileSizePanel.Location = New System.Drawing.Point(261, 43)
        Me.LogfileSizePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.LogfileSizePanel.Name = "LogfileSizePanel"
        Me.HelpProvider.SetShowHelp(Me.LogfileSizePanel, True)
        Me.LogfileSizePanel.Size = New System.Drawing.Size(159, 30)
        Me.LogfileSizePanel.TabIndex = 19
        '
        'LogfileSize
        '
        Me.LogfileSize.Location = New System.Drawing.Point(4, 5)
        Me.LogfileSize.Margin = New System.Windows.Forms.Padding(4)
        Me.LogfileSize.Maximum = New Decimal(New Integer() {5120, 0, 0, 0})
        Me.LogfileSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LogfileSize.Name = "LogfileSize"
        Me.HelpProvider.SetShowHelp(Me.LogfileSize, True)
        Me.LogfileSize.Size = New System.Drawing.Size(73, 23)
        Me.LogfileSize.TabIndex = 18
        Me.LogfileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LogfileSize.Value = New Decimal(New Integer() {2048, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(85, 5)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.HelpProvider.SetShowHelp(Me.Label18, True)
        Me.Label18.Size = New System.Drawing.Size(53, 21)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "KByte"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnhangLogfile
        '
        Me.AnhangLogfile.AutoSize = True
        Me.AnhangLogfile.Location = New System.Drawing.Point(12, 52)
        Me.AnhangLogfile.Margin = New System.Windows.Forms.Padding(4)
        Me.AnhangLogfile.Name = "AnhangLogfile"
        Me.HelpProvider.SetShowHelp(Me.AnhangLogfile, True)
        Me.AnhangLogfile.Size = New System.Drawing.Size(236, 21)
        Me.AnhangLogfile.TabIndex = 16
        Me.AnhangLogfile.Text = "Protokolldatei anhängen bis max."
        Me.AnhangLogfile.UseVisualStyleBackColor = True
        '
        'FreespacePanel
        '
        Me.FreespacePanel.Controls.Add(Me.FreespaceValue)
        Me.FreespacePanel.Controls.Add(Me.Label14)
        Me.FreespacePanel.Location = New System.Drawing.Point(261, 80)
        Me.FreespacePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FreespacePanel.Name = "FreespacePanel"
        Me.HelpProvider.SetShowHelp(Me.FreespacePanel, True)
        Me.FreespacePanel.Size = New System.Drawing.Size(160, 30)
        Me.FreespacePanel.TabIndex = 19
        '
        'FreespaceValue
        '
        Me.FreespaceValue.Location = New System.Drawing.Point(4, 5)
        Me.FreespaceValue.Margin = New System.Windows.Forms.Padding(4)
        Me.FreespaceValue.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.FreespaceValue.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FreespaceValue.Name = "FreespaceValue"
        Me.HelpProvider.SetShowHelp(Me.FreespaceValue, True)
        Me.FreespaceValue.Size = New System.Drawing.Size(73, 23)
        Me.FreespaceValue.TabIndex = 18
        Me.FreespaceValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FreespaceValue.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(81, 5)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.HelpProvider.SetShowHelp(Me.Label14, True)
        Me.Label14.Size = New System.Drawing.Size(79, 21)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "GByte frei"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'smptmail
        '
        Me.smptmail.AutoSize = True
        Me.smptmail.Location = New System.Drawing.Point(16, 122)
        Me.smptmail.Margin = New System.Windows.Forms.Padding(4)
        Me.smptmail.Name = "smptmail"
        Me.HelpProvider.SetShowHelp(Me.smptmail, True)
        Me.smptmail.Size = New System.Drawing.Size(325, 21)
        Me.smptmail.TabIndex = 34
        Me.smptmail.Text = "E-Mail direkt über ein E-Mail-Konto verschicken"
        Me.smptmail.UseVisualStyleBackColor = True
        '
        'EmailTo2Error
        '
        Me.EmailTo2Error.AutoSize = True
        Me.EmailTo2Error.Location = New System.Drawing.Point(111, 94)
        Me.EmailTo2Error.Margin = New System.Windows.Forms.Padding(4)
        Me.EmailTo2Error.Name = "EmailTo2Error"
        Me.HelpProvider.SetShowHelp(Me.EmailTo2Error, True)
        Me.EmailTo2Error.Size = New System.Drawing.Size(318, 21)
        Me.EmailTo2Error.TabIndex = 9
        Me.EmailTo2Error.Text = "2. Empfänger nur bei Fehlern und Warnungen"
        Me.EmailTo2Error.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 11)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.HelpProvider.SetShowHelp(Me.Label8, True)
        Me.Label8.Size = New System.Drawing.Size(99, 21)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "1. Empfänger:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailTo1
        '
        Me.EmailTo1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.EmailTo1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.EmailTo1.Location = New System.Drawing.Point(115, 10)
        Me.EmailTo1.Margin = New System.Windows.Forms.Padding(4)
        Me.EmailTo1.Name = "EmailTo1"
        Me.HelpProvider.SetShowHelp(Me.EmailTo1, True)
        Me.EmailTo1.Size = New System.Drawing.Size(313, 23)
        Me.EmailTo1.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 62)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.HelpProvider.SetShowHelp(Me.Label9, True)
        Me.Label9.Size = New System.Drawing.Size(99, 21)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "2. Empfänger:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmailTo2
        '
        Me.EmailTo2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.EmailTo2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.EmailTo2.Location = New System.Drawing.Point(115, 62)
        Me.EmailTo2.Margin = New System.Windows.Forms.Padding(4)
        Me.EmailTo2.Name = "EmailTo2"
        Me.HelpProvider.SetShowHelp(Me.EmailTo2, True)
        Me.EmailTo2.Size = New System.Drawing.Size(313, 23)
        Me.EmailTo2.TabIndex = 8
        '
        'testmail
        '
        Me.testmail.AutoSize = True
        Me.testmail.Location = New System.Drawing.Point(111, 38)
        Me.testmail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.testmail.Name = "testmail"
        Me.testmail.Size = New System.Drawing.Size(159, 17)
        Me.testmail.TabIndex = 33
        Me.testmail.TabStop = True
        Me.testmail.Text = "Test-E-Mail verschicken"
        '
        'GroupBoxSMTP
        '
        Me.GroupBoxSMTP.Controls.Add(Me.Label11)
        Me.GroupBoxSMTP.Controls.Add(Me.LinkLabel1)
        Me.GroupBoxSMTP.Controls.Add(Me.Passwort)
        Me.GroupBoxSMTP.Controls.Add(Me.SmtpServer)
        Me.GroupBoxSMTP.Controls.Add(Me.Label13)
        Me.GroupBoxSMTP.Controls.Add(Me.Label12)
        Me.GroupBoxSMTP.Controls.Add(Me.User)
        Me.GroupBoxSMTP.Location = New System.Drawing.Point(8, 122)
        Me.GroupBoxSMTP.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxSMTP.Name = "GroupBoxSMTP"
        Me.GroupBoxSMTP.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxSMTP.Size = New System.Drawing.Size(429, 146)
        Me.GroupBoxSMTP.TabIndex = 35
        Me.GroupBoxSMTP.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 31)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.HelpProvider.SetShowHelp(Me.Label11, True)
        Me.Label11.Size = New System.Drawing.Size(99, 21)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "SMTP-Server:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(111, 123)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(276, 17)
        Me.LinkLabel1.TabIndex = 32
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Hinweise zur Speicherung von Passworten"
        '
        'Passwort
        '
        Me.Passwort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Passwort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.Passwort.Location = New System.Drawing.Point(107, 95)
        Me.Passwort.Margin = New System.Windows.Forms.Padding(4)
        Me.Passwort.Name = "Passwort"
        Me.Passwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.HelpProvider.SetShowHelp(Me.Passwort, True)
        Me.Passwort.Size = New System.Drawing.Size(313, 23)
        Me.Passwort.TabIndex = 15
        '
        'SmtpServer
        '
        Me.SmtpServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.SmtpServer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.SmtpServer.Location = New System.Drawing.Point(107, 31)
        Me.SmtpServer.Margin = New System.Windows.Forms.Padding(4)
        Me.SmtpServer.Name = "SmtpServer"
        Me.HelpProvider.SetShowHelp(Me.SmtpServer, True)
        Me.SmtpServer.Size = New System.Drawing.Size(313, 23)
        Me.SmtpServer.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(4, 95)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.HelpProvider.SetShowHelp(Me.Label13, True)
        Me.Label13.Size = New System.Drawing.Size(99, 21)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Passwort:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(4, 63)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.HelpProvider.SetShowHelp(Me.Label12, True)
        Me.Label12.Size = New System.Drawing.Size(99, 21)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Benutzer:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'User
        '
        Me.User.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.User.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.User.Location = New System.Drawing.Point(107, 63)
        Me.User.Margin = New System.Windows.Forms.Padding(4)
        Me.User.Name = "User"
        Me.HelpProvider.SetShowHelp(Me.User, True)
        Me.User.Size = New System.Drawing.Size(313, 23)
        Me.User.TabIndex = 13
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Controls.Add(Me.TabPage4)
        Me.TabControl.Controls.Add(Me.TabPage5)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(7, 6)
        Me.TabControl.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.HelpProvider.SetShowHelp(Me.TabControl, True)
        Me.TabControl.Size = New System.Drawing.Size(531, 568)
        Me.TabControl.TabIndex = 2
        Me.TabControl.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Database)
        Me.TabPage1.Controls.Add(Me.PanelUrl)
        Me.TabPage1.Controls.Add(Me.ShutdownBox)
        Me.TabPage1.Controls.Add(Me.Shutdown)
        Me.TabPage1.Controls.Add(Me.ProfilListeAlternativ)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.ProfilListe)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Autostart)
        Me.TabPage1.Controls.Add(Me.IgnoreFalse)
        Me.TabPage1.Controls.Add(Me.USBLaufwerk)
        Me.TabPage1.Controls.Add(Me.DirectCopy1)
        Me.TabPage1.Controls.Add(Me.Killdir)
        Me.TabPage1.Controls.Add(Me.USBPanel)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(7, 0, 7, 6)
        Me.HelpProvider.SetShowHelp(Me.TabPage1, True)
        Me.TabPage1.Size = New System.Drawing.Size(523, 539)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Optionen"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PanelUrl
        '
        Me.PanelUrl.Controls.Add(Me.PictureBox3)
        Me.PanelUrl.Controls.Add(Me.PictureBox2)
        Me.PanelUrl.Controls.Add(Me.PictureBox1)
        Me.PanelUrl.Controls.Add(Me.URL2)
        Me.PanelUrl.Controls.Add(Me.URLVorher)
        Me.PanelUrl.Controls.Add(Me.URL)
        Me.PanelUrl.Controls.Add(Me.Label25)
        Me.PanelUrl.Controls.Add(Me.URL2Wait)
        Me.PanelUrl.Controls.Add(Me.Label23)
        Me.PanelUrl.Controls.Add(Me.Label22)
        Me.PanelUrl.Controls.Add(Me.URLWait)
        Me.PanelUrl.Controls.Add(Me.Label27)
        Me.PanelUrl.Controls.Add(Me.Label4)
        Me.PanelUrl.Controls.Add(Me.Label24)
        Me.PanelUrl.Controls.Add(Me.Label29)
        Me.PanelUrl.Controls.Add(Me.Label28)
        Me.PanelUrl.Controls.Add(Me.URLVorherWait)
        Me.PanelUrl.Location = New System.Drawing.Point(36, 139)
        Me.PanelUrl.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelUrl.Name = "PanelUrl"
        Me.PanelUrl.Size = New System.Drawing.Size(492, 174)
        Me.PanelUrl.TabIndex = 6
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = My.Resources.Resources.OrdnerÖffnen
        Me.PictureBox3.Location = New System.Drawing.Point(450, 139)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 18
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.OrdnerÖffnen
        Me.PictureBox2.Location = New System.Drawing.Point(450, 107)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 17
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.Resources.OrdnerÖffnen
        Me.PictureBox1.Location = New System.Drawing.Point(260, 41)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(22, 23)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'URL2
        '
        Me.URL2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.URL2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.URL2.Location = New System.Drawing.Point(167, 139)
        Me.URL2.Margin = New System.Windows.Forms.Padding(4)
        Me.URL2.Name = "URL2"
        Me.HelpProvider.SetShowHelp(Me.URL2, True)
        Me.URL2.Size = New System.Drawing.Size(283, 23)
        Me.URL2.TabIndex = 15
        '
        'URLVorher
        '
        Me.URLVorher.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.URLVorher.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.URLVorher.Location = New System.Drawing.Point(4, 41)
        Me.URLVorher.Margin = New System.Windows.Forms.Padding(4)
        Me.URLVorher.Name = "URLVorher"
        Me.URLVorher.Size = New System.Drawing.Size(255, 23)
        Me.URLVorher.TabIndex = 1
        '
        'URL
        '
        Me.URL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.URL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.URL.Location = New System.Drawing.Point(167, 108)
        Me.URL.Margin = New System.Windows.Forms.Padding(4)
        Me.URL.Name = "URL"
        Me.HelpProvider.SetShowHelp(Me.URL, True)
        Me.URL.Size = New System.Drawing.Size(283, 23)
        Me.URL.TabIndex = 10
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(3, 143)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(55, 17)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "2. nach"
        '
        'URL2Wait
        '
        Me.URL2Wait.Location = New System.Drawing.Point(60, 140)
        Me.URL2Wait.Margin = New System.Windows.Forms.Padding(4)
        Me.URL2Wait.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.URL2Wait.Name = "URL2Wait"
        Me.URL2Wait.Size = New System.Drawing.Size(67, 23)
        Me.URL2Wait.TabIndex = 13
        Me.URL2Wait.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(129, 111)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(34, 17)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "sek:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 111)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 17)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "1. nach"
        '
        'URLWait
        '
        Me.URLWait.Location = New System.Drawing.Point(60, 108)
        Me.URLWait.Margin = New System.Windows.Forms.Padding(4)
        Me.URLWait.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.URLWait.Name = "URLWait"
        Me.URLWait.Size = New System.Drawing.Size(67, 23)
        Me.URLWait.TabIndex = 8
        Me.URLWait.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(1, 2)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(471, 34)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "vor der automatischen Synchronisation folgende Verknüpfung, Programm oder URL auf" & _
            "rufen"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 70)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.HelpProvider.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(471, 34)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "nach der automatischen Synchronisation folgende Verknüpfung, Programm oder URL au" & _
            "frufen"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(129, 143)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 17)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "sek:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(443, 44)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(30, 17)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "sek"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(298, 44)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(86, 17)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "dann warten"
        '
        'URLVorherWait
        '
        Me.URLVorherWait.Location = New System.Drawing.Point(386, 42)
        Me.URLVorherWait.Margin = New System.Windows.Forms.Padding(4)
        Me.URLVorherWait.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.URLVorherWait.Name = "URLVorherWait"
        Me.URLVorherWait.Size = New System.Drawing.Size(55, 23)
        Me.URLVorherWait.TabIndex = 4
        Me.URLVorherWait.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.URLVorherWait.Value = New Decimal(New Integer() {3600, 0, 0, 0})
        '
        'ShutdownBox
        '
        Me.ShutdownBox.Controls.Add(Me.LabelNach)
        Me.ShutdownBox.Controls.Add(Me.ShutdownValue)
        Me.ShutdownBox.Controls.Add(Me.LabelSekunden)
        Me.ShutdownBox.Location = New System.Drawing.Point(36, 481)
        Me.ShutdownBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ShutdownBox.Name = "ShutdownBox"
        Me.HelpProvider.SetShowHelp(Me.ShutdownBox, True)
        Me.ShutdownBox.Size = New System.Drawing.Size(220, 42)
        Me.ShutdownBox.TabIndex = 12
        '
        'LabelNach
        '
        Me.LabelNach.AutoSize = True
        Me.LabelNach.Location = New System.Drawing.Point(5, 9)
        Me.LabelNach.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelNach.Name = "LabelNach"
        Me.LabelNach.Size = New System.Drawing.Size(39, 17)
        Me.LabelNach.TabIndex = 0
        Me.LabelNach.Text = "nach"
        Me.LabelNach.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShutdownValue
        '
        Me.ShutdownValue.Location = New System.Drawing.Point(57, 4)
        Me.ShutdownValue.Margin = New System.Windows.Forms.Padding(4)
        Me.ShutdownValue.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.ShutdownValue.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ShutdownValue.Name = "ShutdownValue"
        Me.ShutdownValue.Size = New System.Drawing.Size(61, 23)
        Me.ShutdownValue.TabIndex = 1
        Me.ShutdownValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ShutdownValue.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'LabelSekunden
        '
        Me.LabelSekunden.AutoSize = True
        Me.LabelSekunden.Location = New System.Drawing.Point(127, 9)
        Me.LabelSekunden.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSekunden.Name = "LabelSekunden"
        Me.LabelSekunden.Size = New System.Drawing.Size(72, 17)
        Me.LabelSekunden.TabIndex = 2
        Me.LabelSekunden.Text = "Sekunden"
        '
        'Shutdown
        '
        Me.Shutdown.AutoSize = True
        Me.Shutdown.Location = New System.Drawing.Point(12, 453)
        Me.Shutdown.Margin = New System.Windows.Forms.Padding(4)
        Me.Shutdown.Name = "Shutdown"
        Me.HelpProvider.SetShowHelp(Me.Shutdown, True)
        Me.Shutdown.Size = New System.Drawing.Size(347, 21)
        Me.Shutdown.TabIndex = 11
        Me.Shutdown.Text = "Windows nach der Synchronisation herunterfahren"
        Me.Shutdown.UseVisualStyleBackColor = True
        '
        'ProfilListeAlternativ
        '
        Me.ProfilListeAlternativ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfilListeAlternativ.FormattingEnabled = True
        Me.ProfilListeAlternativ.Location = New System.Drawing.Point(127, 46)
        Me.ProfilListeAlternativ.Margin = New System.Windows.Forms.Padding(4)
        Me.ProfilListeAlternativ.Name = "ProfilListeAlternativ"
        Me.ProfilListeAlternativ.Size = New System.Drawing.Size(381, 24)
        Me.ProfilListeAlternativ.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(7, 49)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(121, 17)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "alternatives Profil:"
        '
        'ProfilListe
        '
        Me.ProfilListe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfilListe.FormattingEnabled = True
        Me.ProfilListe.Location = New System.Drawing.Point(127, 12)
        Me.ProfilListe.Margin = New System.Windows.Forms.Padding(4)
        Me.ProfilListe.Name = "ProfilListe"
        Me.ProfilListe.Size = New System.Drawing.Size(381, 24)
        Me.ProfilListe.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 16)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(44, 17)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Profil:"
        '
        'Autostart
        '
        Me.Autostart.AutoSize = True
        Me.Autostart.Location = New System.Drawing.Point(11, 79)
        Me.Autostart.Margin = New System.Windows.Forms.Padding(4)
        Me.Autostart.Name = "Autostart"
        Me.HelpProvider.SetShowHelp(Me.Autostart, True)
        Me.Autostart.Size = New System.Drawing.Size(402, 21)
        Me.Autostart.TabIndex = 4
        Me.Autostart.Text = "Autostart (nach dem Abgleich automatisch synchronisieren)"
        Me.Autostart.UseVisualStyleBackColor = True
        '
        'IgnoreFalse
        '
        Me.IgnoreFalse.AutoSize = True
        Me.IgnoreFalse.Location = New System.Drawing.Point(12, 320)
        Me.IgnoreFalse.Margin = New System.Windows.Forms.Padding(4)
        Me.IgnoreFalse.Name = "IgnoreFalse"
        Me.HelpProvider.SetShowHelp(Me.IgnoreFalse, True)
        Me.IgnoreFalse.Size = New System.Drawing.Size(465, 21)
        Me.IgnoreFalse.TabIndex = 7
        Me.IgnoreFalse.Text = "Textmuster die ignoriert werden sollen, hier ausschließlich verwenden"
        Me.IgnoreFalse.UseVisualStyleBackColor = True
        '
        'USBLaufwerk
        '
        Me.USBLaufwerk.AutoSize = True
        Me.USBLaufwerk.Location = New System.Drawing.Point(12, 377)
        Me.USBLaufwerk.Margin = New System.Windows.Forms.Padding(4)
        Me.USBLaufwerk.Name = "USBLaufwerk"
        Me.HelpProvider.SetShowHelp(Me.USBLaufwerk, True)
        Me.USBLaufwerk.Size = New System.Drawing.Size(444, 21)
        Me.USBLaufwerk.TabIndex = 9
        Me.USBLaufwerk.Text = "Quell- oder Ziellaufwerk befinden sich auf einem USB-Datenträger"
        Me.USBLaufwerk.UseVisualStyleBackColor = True
        '
        'DirectCopy1
        '
        Me.DirectCopy1.Location = New System.Drawing.Point(37, 107)
        Me.DirectCopy1.Margin = New System.Windows.Forms.Padding(4)
        Me.DirectCopy1.Name = "DirectCopy1"
        Me.HelpProvider.SetShowHelp(Me.DirectCopy1, True)
        Me.DirectCopy1.Size = New System.Drawing.Size(476, 37)
        Me.DirectCopy1.TabIndex = 5
        Me.DirectCopy1.Text = "bei Backup Dateien sofort kopieren  (kein Feedback über die Dauer)"
        Me.DirectCopy1.UseVisualStyleBackColor = True
        '
        'Killdir
        '
        Me.Killdir.AutoSize = True
        Me.Killdir.Location = New System.Drawing.Point(12, 348)
        Me.Killdir.Margin = New System.Windows.Forms.Padding(4)
        Me.Killdir.Name = "Killdir"
        Me.HelpProvider.SetShowHelp(Me.Killdir, True)
        Me.Killdir.Size = New System.Drawing.Size(311, 21)
        Me.Killdir.TabIndex = 8
        Me.Killdir.Text = "alle leeren Ordner im Zielverzeichnis löschen"
        Me.Killdir.UseVisualStyleBackColor = True
        '
        'USBPanel
        '
        Me.USBPanel.Controls.Add(Me.Label20)
        Me.USBPanel.Controls.Add(Me.Label1)
        Me.USBPanel.Controls.Add(Me.AutoOpen)
        Me.USBPanel.Location = New System.Drawing.Point(32, 400)
        Me.USBPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.USBPanel.Name = "USBPanel"
        Me.USBPanel.Size = New System.Drawing.Size(477, 46)
        Me.USBPanel.TabIndex = 10
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(7, 11)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(69, 17)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Laufwerk:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(143, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(297, 38)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "erkennen wenn es neu angemeldet wird und Verknüpfung automatisch starten"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AutoOpen
        '
        Me.AutoOpen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AutoOpen.FormattingEnabled = True
        Me.AutoOpen.Items.AddRange(New Object() {"D:", "E:", "F:", "G:", "H:", "I:", "J:", "K:", "L:", "M:", "N:", "O:", "P:", "Q:", "R:", "S:", "T:", "U:", "V:", "W:", "X:", "Y:", "Z:"})
        Me.AutoOpen.Location = New System.Drawing.Point(83, 7)
        Me.AutoOpen.Margin = New System.Windows.Forms.Padding(4)
        Me.AutoOpen.Name = "AutoOpen"
        Me.AutoOpen.Size = New System.Drawing.Size(51, 24)
        Me.AutoOpen.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Spiegelung)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(523, 539)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "bei Backups"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Spiegelung
        '
        Me.Spiegelung.Controls.Add(Me.PanelGenerationenFullHDReserve)
        Me.Spiegelung.Controls.Add(Me.GenerationenAnlegen)
        Me.Spiegelung.Controls.Add(Me.generationenfullhd)
        Me.Spiegelung.Controls.Add(Me.DirectCopy)
        Me.Spiegelung.Controls.Add(Me.GroupBox6)
        Me.Spiegelung.Controls.Add(Me.PräfixPanel)
        Me.Spiegelung.Controls.Add(Me.Generationen)
        Me.Spiegelung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spiegelung.Location = New System.Drawing.Point(0, 0)
        Me.Spiegelung.Margin = New System.Windows.Forms.Padding(4)
        Me.Spiegelung.Name = "Spiegelung"
        Me.Spiegelung.Size = New System.Drawing.Size(523, 539)
        Me.Spiegelung.TabIndex = 24
        '
        'PanelGenerationenFullHDReserve
        '
        Me.PanelGenerationenFullHDReserve.Controls.Add(Me.generationenfullhdreserve)
        Me.PanelGenerationenFullHDReserve.Controls.Add(Me.Label26)
        Me.PanelGenerationenFullHDReserve.Controls.Add(Me.Label7)
        Me.PanelGenerationenFullHDReserve.Location = New System.Drawing.Point(33, 100)
        Me.PanelGenerationenFullHDReserve.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelGenerationenFullHDReserve.Name = "PanelGenerationenFullHDReserve"
        Me.PanelGenerationenFullHDReserve.Size = New System.Drawing.Size(408, 31)
        Me.PanelGenerationenFullHDReserve.TabIndex = 30
        '
        'generationenfullhdreserve
        '
        Me.generationenfullhdreserve.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.generationenfullhdreserve.Location = New System.Drawing.Point(156, 4)
        Me.generationenfullhdreserve.Margin = New System.Windows.Forms.Padding(4)
        Me.generationenfullhdreserve.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.generationenfullhdreserve.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.generationenfullhdreserve.Name = "generationenfullhdreserve"
        Me.HelpProvider.SetShowHelp(Me.generationenfullhdreserve, True)
        Me.generationenfullhdreserve.Size = New System.Drawing.Size(56, 23)
        Me.generationenfullhdreserve.TabIndex = 28
        Me.generationenfullhdreserve.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.generationenfullhdreserve.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(216, 6)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(159, 17)
        Me.Label26.TabIndex = 29
        Me.Label26.Text = "% der letzten Sicherung"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 6)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(146, 17)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Speicherplatzreserve:"
        '
        'GenerationenAnlegen
        '
        Me.GenerationenAnlegen.AutoSize = True
        Me.GenerationenAnlegen.Checked = True
        Me.GenerationenAnlegen.Location = New System.Drawing.Point(11, 43)
        Me.GenerationenAnlegen.Margin = New System.Windows.Forms.Padding(4)
        Me.GenerationenAnlegen.Name = "GenerationenAnlegen"
        Me.GenerationenAnlegen.Size = New System.Drawing.Size(172, 21)
        Me.GenerationenAnlegen.TabIndex = 27
        Me.GenerationenAnlegen.TabStop = True
        Me.GenerationenAnlegen.Text = "Generationen anlegen:"
        Me.GenerationenAnlegen.UseVisualStyleBackColor = True
        '
        'generationenfullhd
        '
        Me.generationenfullhd.AutoSize = True
        Me.generationenfullhd.Location = New System.Drawing.Point(11, 71)
        Me.generationenfullhd.Margin = New System.Windows.Forms.Padding(4)
        Me.generationenfullhd.Name = "generationenfullhd"
        Me.generationenfullhd.Size = New System.Drawing.Size(410, 21)
        Me.generationenfullhd.TabIndex = 26
        Me.generationenfullhd.Text = "maximal mögliche Generationen je nach freiem Speicherplatz"
        Me.generationenfullhd.UseVisualStyleBackColor = True
        '
        'DirectCopy
        '
        Me.DirectCopy.AutoSize = True
        Me.DirectCopy.Location = New System.Drawing.Point(11, 15)
        Me.DirectCopy.Margin = New System.Windows.Forms.Padding(4)
        Me.DirectCopy.Name = "DirectCopy"
        Me.HelpProvider.SetShowHelp(Me.DirectCopy, True)
        Me.DirectCopy.Size = New System.Drawing.Size(384, 21)
        Me.DirectCopy.TabIndex = 3
        Me.DirectCopy.Text = "Dateien sofort kopieren  (kein Feedback über die Dauer)"
        Me.DirectCopy.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.PanelDrives)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 246)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Size = New System.Drawing.Size(503, 171)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Alternativlaufwerke"
        '
        'PanelDrives
        '
        Me.PanelDrives.Controls.Add(Me.DriveAround)
        Me.PanelDrives.Controls.Add(Me.Label10)
        Me.PanelDrives.Controls.Add(Me.Label5)
        Me.PanelDrives.Controls.Add(Me.Drives)
        Me.PanelDrives.Location = New System.Drawing.Point(8, 21)
        Me.PanelDrives.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelDrives.Name = "PanelDrives"
        Me.PanelDrives.Size = New System.Drawing.Size(500, 145)
        Me.PanelDrives.TabIndex = 24
        '
        'DriveAround
        '
        Me.DriveAround.AutoSize = True
        Me.DriveAround.Location = New System.Drawing.Point(0, 118)
        Me.DriveAround.Margin = New System.Windows.Forms.Padding(4)
        Me.DriveAround.Name = "DriveAround"
        Me.DriveAround.Size = New System.Drawing.Size(175, 21)
        Me.DriveAround.TabIndex = 12
        Me.DriveAround.Text = "wechselweise benutzen"
        Me.DriveAround.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.HelpProvider.SetShowHelp(Me.Label10, True)
        Me.Label10.Size = New System.Drawing.Size(496, 58)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Wenn bei externen USB-Datenträgern eines der angegebene Ziellaufwerke nicht gefun" & _
            "den wird, jeweils gegen die angegebenen Alternativlaufwerke tauschen."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 90)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.HelpProvider.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(436, 25)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Laufwerksbuchstaben ohne Doppelpunkt, mit Leerzeichen trennen"
        '
        'Drives
        '
        Me.Drives.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Drives.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.Drives.Location = New System.Drawing.Point(0, 62)
        Me.Drives.Margin = New System.Windows.Forms.Padding(4)
        Me.Drives.Name = "Drives"
        Me.HelpProvider.SetShowHelp(Me.Drives, True)
        Me.Drives.Size = New System.Drawing.Size(487, 23)
        Me.Drives.TabIndex = 10
        '
        'PräfixPanel
        '
        Me.PräfixPanel.Controls.Add(Me.GenerationUmbenennen)
        Me.PräfixPanel.Controls.Add(Me.SuffixIsRoot)
        Me.PräfixPanel.Controls.Add(Me.Label2)
        Me.PräfixPanel.Controls.Add(Me.GenerationPräfix)
        Me.PräfixPanel.Location = New System.Drawing.Point(0, 135)
        Me.PräfixPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.PräfixPanel.Name = "PräfixPanel"
        Me.HelpProvider.SetShowHelp(Me.PräfixPanel, True)
        Me.PräfixPanel.Size = New System.Drawing.Size(511, 103)
        Me.PräfixPanel.TabIndex = 12
        '
        'GenerationUmbenennen
        '
        Me.GenerationUmbenennen.AutoSize = True
        Me.GenerationUmbenennen.Location = New System.Drawing.Point(104, 63)
        Me.GenerationUmbenennen.Margin = New System.Windows.Forms.Padding(4)
        Me.GenerationUmbenennen.Name = "GenerationUmbenennen"
        Me.HelpProvider.SetShowHelp(Me.GenerationUmbenennen, True)
        Me.GenerationUmbenennen.Size = New System.Drawing.Size(273, 38)
        Me.GenerationUmbenennen.TabIndex = 24
        Me.GenerationUmbenennen.Text = "Generationsordner aufsteigend sortiert" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(letzte Sicherung ist Ordner 1)"
        Me.GenerationUmbenennen.UseVisualStyleBackColor = True
        '
        'SuffixIsRoot
        '
        Me.SuffixIsRoot.AutoSize = True
        Me.SuffixIsRoot.Location = New System.Drawing.Point(104, 36)
        Me.SuffixIsRoot.Margin = New System.Windows.Forms.Padding(4)
        Me.SuffixIsRoot.Name = "SuffixIsRoot"
        Me.HelpProvider.SetShowHelp(Me.SuffixIsRoot, True)
        Me.SuffixIsRoot.Size = New System.Drawing.Size(156, 21)
        Me.SuffixIsRoot.TabIndex = 23
        Me.SuffixIsRoot.Text = "Ordnersuffix ist Root"
        Me.SuffixIsRoot.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 7)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Ordnersuffix:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GenerationPräfix
        '
        Me.GenerationPräfix.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.GenerationPräfix.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.GenerationPräfix.Location = New System.Drawing.Point(104, 4)
        Me.GenerationPräfix.Margin = New System.Windows.Forms.Padding(4)
        Me.GenerationPräfix.Name = "GenerationPräfix"
        Me.GenerationPräfix.Size = New System.Drawing.Size(336, 23)
        Me.GenerationPräfix.TabIndex = 8
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.LabelUhr)
        Me.TabPage4.Controls.Add(Me.Timer)
        Me.TabPage4.ImageIndex = 2
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(7, 0, 7, 6)
        Me.TabPage4.Size = New System.Drawing.Size(523, 539)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Timer"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.EmailGruppe)
        Me.TabPage5.Controls.Add(Me.Email)
        Me.TabPage5.ImageIndex = 3
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(7, 0, 7, 6)
        Me.TabPage5.Size = New System.Drawing.Size(523, 539)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "E-Mail"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = "http://www.help.example/Programmfunktionen/Verknuepfung.htm"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.TabControl)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 39)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel2.Size = New System.Drawing.Size(545, 580)
        Me.Panel2.TabIndex = 8
        '
        'myVerknüpfung
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.HintergrundDialog
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(545, 663)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "myVerknüpfung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verknüpfung erstellen"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.LabelUhr.ResumeLayout(False)
        Me.LabelUhr.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TimerWait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Generationen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EmailGruppe.ResumeLayout(False)
        Me.EmailGruppe.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.LogfileSizePanel.ResumeLayout(False)
        CType(Me.LogfileSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FreespacePanel.ResumeLayout(False)
        CType(Me.FreespaceValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSMTP.ResumeLayout(False)
        Me.GroupBoxSMTP.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.PanelUrl.ResumeLayout(False)
        Me.PanelUrl.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.URL2Wait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.URLWait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.URLVorherWait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ShutdownBox.ResumeLayout(False)
        Me.ShutdownBox.PerformLayout()
        CType(Me.ShutdownValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.USBPanel.ResumeLayout(False)
        Me.USBPanel.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Spiegelung.ResumeLayout(False)
        Me.Spiegelung.PerformLayout()
        Me.PanelGenerationenFullHDReserve.ResumeLayout(False)
        Me.PanelGenerationenFullHDReserve.PerformLayout()
        CType(Me.generationenfullhdreserve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.PanelDrives.ResumeLayout(False)
        Me.PanelDrives.PerformLayout()
        Me.PräfixPanel.ResumeLayout(False)
        Me.PräfixPanel.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
