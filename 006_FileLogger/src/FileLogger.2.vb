Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

    'Windows Formular-Designer erfordert diese Methode
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileLogger))
        '
        'GLColumn1
        '
        Dim column1 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim column2 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim column3 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim column4 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim column5 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim column6 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Me.CMenüProfile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenüNeuesProjekt = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüNeueGruppe = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüNeuesProfil = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenüVerknüpfungErstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenüAlleQuelleWiederherstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüAlleEinträgeEntfernen = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenüLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüUmbenennen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenüEigenschaften = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripSeparator
        Me.AbbrechenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListProfile = New System.Windows.Forms.ImageList(Me.components)
        Me.CMenüListview = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenüAlsQuelleÜbernehmen = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüAlsZielÜbernehmen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenüQuelleLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüZielLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenüIgnorieren = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenüWieEmpfohlen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.TabView = New System.Windows.Forms.TabControl
        Me.TabViewAlle = New System.Windows.Forms.TabPage
        Me.ListView = New GlacialComponents.Controls.GlacialList
        Me.TabViewGeänderte = New System.Windows.Forms.TabPage
        Me.TabViewNeue = New System.Windows.Forms.TabPage
        Me.TabViewBeideseitig = New System.Windows.Forms.TabPage
        Me.TabViewGelöschte = New System.Windows.Forms.TabPage
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TreeViewProfile = New System.Windows.Forms.TreeView
        Me.ImageListOrdner = New System.Windows.Forms.ImageList(Me.components)
        Me.TreeViewOrdner = New System.Windows.Forms.TreeView
        Me.TabProfile = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.BrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.ToolbarÖffnen = New System.Windows.Forms.ToolStripSplitButton
        Me.TBarÖffnen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarZuletztGeöffneteProjekte = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarVerknüpfungen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarNeu = New System.Windows.Forms.ToolStripSplitButton
        Me.CMenüNeueProjektdatenbank = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolbarNeuesProjekt = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarNeueGruppe = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarNeuesProfil = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolbarEigenschaften = New System.Windows.Forms.ToolStripButton
        Me.ToolbarLöschen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolbarAlleQuellenWiederherstellen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolbarAbgleich = New System.Windows.Forms.ToolStripButton
        Me.ToolbarSynchronstart = New System.Windows.Forms.ToolStripButton
        Me.HauptMenü = New System.Windows.Forms.MenuStrip
        Me.MenüDatei = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüNeu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüNeueProjektdatenbank = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüNeuesProjekt = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüNeueGruppe = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüNeuesProfil = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüProjektWechseln = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüZuletztGeöffneteProjekte = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüVerknüpfungen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüBeenden = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüBearbeiten = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüEigenschaften = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüVerknüpfungErstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüAlleEinträgeEntfernen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüEingeleseneDateienAlsAktuellenStandÜbernehmen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüAllesMarkieren = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüMarkierungUmkehren = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüUmbenennen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAktionen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAbgleich = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüSynchronstart = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüMarkierteDateien = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAlsQuelleÜbernehmen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAlsZielÜbernehmen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüQuelleLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüZielLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüIgnorieren = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüWieEmpfohlen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAlleDateien = New System.Windows.Forms.ToolStripMenuItem
        Me.QuellordnerWiederherstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAlleQuellenWiederherstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAlleZieleWiederherstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüAlleIgnorien = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAlleWieEmpfohlen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüGenerationWiederherstellen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüFastSynch = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAufräumem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüLeereOrdnerLöschen = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüPapierkörbeLeeren = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüFestplattenDefragmentieren = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüExtras = New System.Windows.Forms.ToolStripMenuItem
        Me.LogfilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüDatenbankwartung = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüOptionen = New System.Windows.Forms.ToolStripMenuItem
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüOnlinehandbuch = New System.Windows.Forms.ToolStripMenuItem
        Me.MenüAktuelleNews = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripSeparator
        Me.MenüLiveUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.FreischaltenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator
        Me.HomepageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.CMenüProfile.SuspendLayout()
        Me.CMenüListview.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabView.SuspendLayout()
        Me.TabViewAlle.SuspendLayout()
        Me.TabProfile.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.HauptMenü.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMenüProfile
        '
        Me.CMenüProfile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMenüNeuesProjekt, Me.CMenüNeueGruppe, Me.CMenüNeuesProfil, Me.ToolStripMenuItem8, Me.CMenüVerknüpfungErstellen, Me.ToolStripMenuItem3, Me.CMenüAlleQuelleWiederherstellen, Me.CMenüAlleEinträgeEntfernen, Me.CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen, Me.ToolStripMenuItem14, Me.CMenüLöschen, Me.CMenüUmbenennen, Me.ToolStripMenuItem2, Me.CMenüEigenschaften, Me.ToolStripMenuItem24, Me.AbbrechenToolStripMenuItem})
        Me.CMenüProfile.Name = "ContextMenuStrip1"
        Me.CMenüProfile.Size = New System.Drawing.Size(352, 276)
        '
        'CMenüNeuesProjekt
        '
        Me.CMenüNeuesProjekt.Image = My.Resources.Resources.IconNeuesProjekt
        Me.CMenüNeuesProjekt.Name = "CMenüNeuesProjekt"
        Me.CMenüNeuesProjekt.Size = New System.Drawing.Size(351, 22)
        Me.CMenüNeuesProjekt.Text = "Neues Projekt anlegen..."
        '
        'CMenüNeueGruppe
        '
        Me.CMenüNeueGruppe.Image = My.Resources.Resources.IconNeueGruppe
        Me.CMenüNeueGruppe.Name = "CMenüNeueGruppe"
        Me.CMenüNeueGruppe.Size = New System.Drawing.Size(351, 22)
        Me.CMenüNeueGruppe.Text = "Neue Gruppe anlegen"
        '
        'CMenüNeuesProfil
        '
        Me.CMenüNeuesProfil.Image = My.Resources.Resources.IconNeuesProfil
        Me.CMenüNeuesProfil.Name = "CMenüNeuesProfil"
        Me.CMenüNeuesProfil.Size = New System.Drawing.Size(351, 22)
        Me.CMenüNeuesProfil.Text = "Neues Profil anlegen..."
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(348, 6)
        '
        'CMenüVerknüpfungErstellen
        '
        Me.CMenüVerknüpfungErstellen.Image = My.Resources.Resources.Verknüpfung
        Me.CMenüVerknüpfungErstellen.Name = "CMenüVerknüpfungErstellen"
        Me.CMenüVerknüpfungErstellen.Size = New System.Drawing.Size(351, 22)
        Me.CMenüVerknüpfungErstellen.Text = "Verknüpfung erstellen..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(348, 6)
        '
        'CMenüAlleQuelleWiederherstellen
        '
        Me.CMenüAlleQuelleWiederherstellen.Image = CType(resources.GetObject("CMenüAlleQuelleWiederherstellen.Image"), System.Drawing.Image)
        Me.CMenüAlleQuelleWiederherstellen.Name = "CMenüAlleQuelleWiederherstellen"
        Me.CMenüAlleQuelleWiederherstellen.Size = New System.Drawing.Size(351, 22)
        Me.CMenüAlleQuelleWiederherstellen.Text = "alle &Quellen wiederherstellen"
        '
        'CMenüAlleEinträgeEntfernen
        '
        Me.CMenüAlleEinträgeEntfernen.Image = CType(resources.GetObject("CMenüAlleEinträgeEntfernen.Image"), System.Drawing.Image)
        Me.CMenüAlleEinträgeEntfernen.Name = "CMenüAlleEinträgeEntfernen"
        Me.CMenüAlleEinträgeEntfernen.Size = New System.Drawing.Size(351, 22)
        Me.CMenüAlleEinträgeEntfernen.Text = "alle Einträge aus dem Profil entfernen"
        '
        'CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen
        '
        Me.CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Image = CType(resources.GetObject("CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Image"), System.Drawing.Image)
        Me.CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Name = "CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen"
        Me.CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Size = New System.Drawing.Size(351, 22)
        Me.CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Text = "eingelesene Dateien als aktuellen Stand übernehmen"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(348, 6)
        '
        'CMenüLöschen
        '
        Me.CMenüLöschen.Image = My.Resources.Resources.Löschen
        Me.CMenüLöschen.Name = "CMenüLöschen"
        Me.CMenüLöschen.Size = New System.Drawing.Size(351, 22)
        Me.CMenüLöschen.Text = "Löschen"
        '
        'CMenüUmbenennen
        '
        Me.CMenüUmbenennen.Name = "CMenüUmbenennen"
        Me.CMenüUmbenennen.Size = New System.Drawing.Size(351, 22)
        Me.CMenüUmbenennen.Text = "Umbenennen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(348, 6)
        '
        'CMenüEigenschaften
        '
        Me.CMenüEigenschaften.Image = My.Resources.Resources.IconEigenschaften
        Me.CMenüEigenschaften.Name = "CMenüEigenschaften"
        Me.CMenüEigenschaften.Size = New System.Drawing.Size(351, 22)
        Me.CMenüEigenschaften.Text = "Eigenschaften..."
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(348, 6)
        '
        'AbbrechenToolStripMenuItem
        '
        Me.AbbrechenToolStripMenuItem.Name = "AbbrechenToolStripMenuItem"
        Me.AbbrechenToolStripMenuItem.Size = New System.Drawing.Size(351, 22)
        Me.AbbrechenToolStripMenuItem.Text = "Schließen"
        '
        'ImageListProfile
        '
        Leerbilder(Me.ImageListProfile, 76)
        Me.ImageListProfile.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListProfile.Images.SetKeyName(0, "fastsynch.gif")
        Me.ImageListProfile.Images.SetKeyName(1, "fastsynch.gif")
        Me.ImageListProfile.Images.SetKeyName(2, "stop.gif")
        Me.ImageListProfile.Images.SetKeyName(3, "stop.gif")
        Me.ImageListProfile.Images.SetKeyName(4, "root.jpg")
        Me.ImageListProfile.Images.SetKeyName(5, "root.jpg")
        Me.ImageListProfile.Images.SetKeyName(6, "SynchronGruppe1.jpg")
        Me.ImageListProfile.Images.SetKeyName(7, "SynchronGruppe2.jpg")
        Me.ImageListProfile.Images.SetKeyName(8, "Synchron1.jpg")
        Me.ImageListProfile.Images.SetKeyName(9, "Synchron2.jpg")
        Me.ImageListProfile.Images.SetKeyName(10, "SynchronKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(11, "SynchronKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(12, "SynchronGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(13, "SynchronGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(14, "SynchronAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(15, "SynchronAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(16, "SynchronAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(17, "SynchronAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(18, "SynchronAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(19, "SynchronAbsolutGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(20, "AbgleichGruppe1.jpg")
        Me.ImageListProfile.Images.SetKeyName(21, "AbgleichGruppe2.jpg")
        Me.ImageListProfile.Images.SetKeyName(22, "Abgleich1.jpg")
        Me.ImageListProfile.Images.SetKeyName(23, "Abgleich2.jpg")
        Me.ImageListProfile.Images.SetKeyName(24, "AbgleichKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(25, "AbgleichKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(26, "AbgleichGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(27, "AbgleichGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(28, "AbgleichAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(29, "AbgleichAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(30, "AbgleichAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(31, "AbgleichAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(32, "AbgleichAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(33, "AbgleichAbsolutGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(34, "FtpGruppe1.jpg")
        Me.ImageListProfile.Images.SetKeyName(35, "FtpGruppe2.jpg")
        Me.ImageListProfile.Images.SetKeyName(36, "FTP1.jpg")
        Me.ImageListProfile.Images.SetKeyName(37, "FTP2.jpg")
        Me.ImageListProfile.Images.SetKeyName(38, "FTPKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(39, "FTPKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(40, "FTPGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(41, "FTPGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(42, "FTPAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(43, "FTPAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(44, "FTPAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(45, "FTPAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(46, "FTPAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(47, "FTPAbsolutGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(48, "SynchronGruppe4.jpg")
        Me.ImageListProfile.Images.SetKeyName(49, "SynchronGruppe5.jpg")
        Me.ImageListProfile.Images.SetKeyName(50, "FTP1.jpg")
        Me.ImageListProfile.Images.SetKeyName(51, "FTP2.jpg")
        Me.ImageListProfile.Images.SetKeyName(52, "FTPKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(53, "FTPKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(54, "FTPGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(55, "FTPGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(56, "FTPAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(57, "FTPAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(58, "FTPAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(59, "FTPAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(60, "FTPAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(61, "FTPAbsolutGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(62, "FtpGruppe4.jpg")
        Me.ImageListProfile.Images.SetKeyName(63, "FtpGruppe5.jpg")
        Me.ImageListProfile.Images.SetKeyName(64, "FTP1.jpg")
        Me.ImageListProfile.Images.SetKeyName(65, "FTP2.jpg")
        Me.ImageListProfile.Images.SetKeyName(66, "FTPKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(67, "FTPKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(68, "FTPGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(69, "FTPGross2.jpg")
        Me.ImageListProfile.Images.SetKeyName(70, "FTPAbsolut1.jpg")
        Me.ImageListProfile.Images.SetKeyName(71, "FTPAbsolut2.jpg")
        Me.ImageListProfile.Images.SetKeyName(72, "FTPAbsolutKlein1.jpg")
        Me.ImageListProfile.Images.SetKeyName(73, "FTPAbsolutKlein2.jpg")
        Me.ImageListProfile.Images.SetKeyName(74, "FTPAbsolutGross1.jpg")
        Me.ImageListProfile.Images.SetKeyName(75, "FTPAbsolutGross2.jpg")
        '
        'CMenüListview
        '
        Me.CMenüListview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMenüAlsQuelleÜbernehmen, Me.CMenüAlsZielÜbernehmen, Me.ToolStripMenuItem4, Me.CMenüQuelleLöschen, Me.CMenüZielLöschen, Me.ToolStripMenuItem5, Me.CMenüIgnorieren, Me.CMenüWieEmpfohlen, Me.ToolStripSeparator2, Me.ToolStripMenuItem11})
        Me.CMenüListview.Name = "ContextMenuStrip1"
        Me.CMenüListview.Size = New System.Drawing.Size(197, 176)
        '
        'CMenüAlsQuelleÜbernehmen
        '
        Me.CMenüAlsQuelleÜbernehmen.Image = CType(resources.GetObject("CMenüAlsQuelleÜbernehmen.Image"), System.Drawing.Image)
        Me.CMenüAlsQuelleÜbernehmen.Name = "CMenüAlsQuelleÜbernehmen"
        Me.CMenüAlsQuelleÜbernehmen.Size = New System.Drawing.Size(196, 22)
        Me.CMenüAlsQuelleÜbernehmen.Text = "als Quelle übernehmen"
        '
        'CMenüAlsZielÜbernehmen
        '
        Me.CMenüAlsZielÜbernehmen.Image = CType(resources.GetObject("CMenüAlsZielÜbernehmen.Image"), System.Drawing.Image)
        Me.CMenüAlsZielÜbernehmen.Name = "CMenüAlsZielÜbernehmen"
        Me.CMenüAlsZielÜbernehmen.Size = New System.Drawing.Size(196, 22)
        Me.CMenüAlsZielÜbernehmen.Text = "als Ziel übernehmen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(193, 6)
        '
        'CMenüQuelleLöschen
        '
        Me.CMenüQuelleLöschen.Image = CType(resources.GetObject("CMenüQuelleLöschen.Image"), System.Drawing.Image)
        Me.CMenüQuelleLöschen.Name = "CMenüQuelleLöschen"
        Me.CMenüQuelleLöschen.Size = New System.Drawing.Size(196, 22)
        Me.CMenüQuelleLöschen.Text = "Quelle löschen"
        '
        'CMenüZielLöschen
        '
        Me.CMenüZielLöschen.Image = CType(resources.GetObject("CMenüZielLöschen.Image"), System.Drawing.Image)
        Me.CMenüZielLöschen.Name = "CMenüZielLöschen"
        Me.CMenüZielLöschen.Size = New System.Drawing.Size(196, 22)
        Me.CMenüZielLöschen.Text = "Ziel löschen"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(193, 6)
        '
        'CMenüIgnorieren
        '
        Me.CMenüIgnorieren.Image = CType(resources.GetObject("CMenüIgnorieren.Image"), System.Drawing.Image)
        Me.CMenüIgnorieren.Name = "CMenüIgnorieren"
        Me.CMenüIgnorieren.Size = New System.Drawing.Size(196, 22)
        Me.CMenüIgnorieren.Text = "Ignorieren"
        '
        'CMenüWieEmpfohlen
        '
        Me.CMenüWieEmpfohlen.Image = CType(resources.GetObject("CMenüWieEmpfohlen.Image"), System.Drawing.Image)
        Me.CMenüWieEmpfohlen.Name = "CMenüWieEmpfohlen"
        Me.CMenüWieEmpfohlen.Size = New System.Drawing.Size(196, 22)
        Me.CMenüWieEmpfohlen.Text = "wie empfohlen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem11.Text = "Schließen"
        '
        'ImageListStatus
        '
        Leerbilder(Me.ImageListStatus, 10)
        Me.ImageListStatus.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStatus.Images.SetKeyName(0, "ok.gif")
        Me.ImageListStatus.Images.SetKeyName(1, "NeuLinks.gif")
        Me.ImageListStatus.Images.SetKeyName(2, "NeuRechts.gif")
        Me.ImageListStatus.Images.SetKeyName(3, "GeändertLinks.gif")
        Me.ImageListStatus.Images.SetKeyName(4, "GeändertRechts.gif")
        Me.ImageListStatus.Images.SetKeyName(5, "BeideLinksNeuer.gif")
        Me.ImageListStatus.Images.SetKeyName(6, "BeideRechtsNeuer.gif")
        Me.ImageListStatus.Images.SetKeyName(7, "GelöschtLinks.gif")
        Me.ImageListStatus.Images.SetKeyName(8, "GelöschtRechts.gif")
        Me.ImageListStatus.Images.SetKeyName(9, "Stop.gif")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ProgressBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 594)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1111, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(61, 17)
        Me.ToolStripStatusLabel1.Text = " Version 3 "
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(133, 20)
        Me.ProgressBar.Visible = False
        '
        'TabView
        '
        Me.TabView.ContextMenuStrip = Me.CMenüListview
        Me.TabView.Controls.Add(Me.TabViewAlle)
        Me.TabView.Controls.Add(Me.TabViewGeänderte)
        Me.TabView.Controls.Add(Me.TabViewNeue)
        Me.TabView.Controls.Add(Me.TabViewBeideseitig)
        Me.TabView.Controls.Add(Me.TabViewGelöschte)
        Me.TabView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabView.ItemSize = New System.Drawing.Size(120, 23)
        Me.TabView.Location = New System.Drawing.Point(278, 6)
        Me.TabView.Margin = New System.Windows.Forms.Padding(4)
        Me.TabView.Name = "TabView"
        Me.TabView.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabView, True)
        Me.TabView.Size = New System.Drawing.Size(826, 531)
        Me.TabView.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabView.TabIndex = 10
        '
        'TabViewAlle
        '
        Me.TabViewAlle.Controls.Add(Me.ListView)
        Me.TabViewAlle.ImageIndex = 5
        Me.TabViewAlle.Location = New System.Drawing.Point(4, 27)
        Me.TabViewAlle.Margin = New System.Windows.Forms.Padding(4)
        Me.TabViewAlle.Name = "TabViewAlle"
        Me.TabViewAlle.Padding = New System.Windows.Forms.Padding(4)
        Me.TabViewAlle.Size = New System.Drawing.Size(818, 500)
        Me.TabViewAlle.TabIndex = 0
        Me.TabViewAlle.Text = "Alle"
        Me.TabViewAlle.UseVisualStyleBackColor = True
        '
        'ListView
        '
        Me.ListView.AllowColumnResize = True
        Me.ListView.AlternateBackground = System.Drawing.Color.DarkGreen
        Me.ListView.AlternatingColors = False
        Me.ListView.AutoHeight = True
        Me.ListView.BackColor = System.Drawing.Color.White
        Me.ListView.BackgroundStretchToFit = True
        column1.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        column1.CheckBoxAlign = System.Windows.Forms.HorizontalAlignment.Left
        column1.CheckBoxes = False
        column1.ImageIndex = -1
        column1.ItemComparerType = GlacialComponents.Controls.ItemComparerTypes.System
        column1.Name = "Quellordner"
        column1.SortType = GlacialComponents.Controls.SortTypes.AlphaNumeric
        column1.Text = "Datei"
        column1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        column1.Width = 200
        column2.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        column2.CheckBoxAlign = System.Windows.Forms.HorizontalAlignment.Left
        column2.CheckBoxes = False
        column2.ImageIndex = -1
        column2.ItemComparerType = GlacialComponents.Controls.ItemComparerTypes.System
        column2.Name = "Quelldatum"
        column2.SortType = GlacialComponents.Controls.SortTypes.DateString
        column2.Text = "Quelle"
        column2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        column2.Width = 120
        column3.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        column3.CheckBoxAlign = System.Windows.Forms.HorizontalAlignment.Left
        column3.CheckBoxes = False
        column3.ImageIndex = -1
        column3.ItemComparerType = GlacialComponents.Controls.ItemComparerTypes.System
        column3.Name = "aktion"
        column3.SortType = GlacialComponents.Controls.SortTypes.AlphaNumeric
        column3.Text = ""
        column3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        column3.Width = 38
        column4.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        column4.CheckBoxAlign = System.Windows.Forms.HorizontalAlignment.Left
        column4.CheckBoxes = False
        column4.ImageIndex = -1
        column4.ItemComparerType = GlacialComponents.Controls.ItemComparerTypes.System
        column4.Name = "aktionoriginal"
        column4.SortType = GlacialComponents.Controls.SortTypes.DateString
        column4.Text = "aktionoriginal"
        column4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        column4.Width = 0
        column5.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        column5.CheckBoxAlign = System.Windows.Forms.HorizontalAlignment.Left
        column5.CheckBoxes = False
        column5.ImageIndex = -1
        column5.ItemComparerType = GlacialComponents.Controls.ItemComparerTypes.System
        column5.Name = "Zieldatum"
        column5.SortType = GlacialComponents.Controls.SortTypes.DateString
        column5.Text = "Ziel"
        column5.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        column5.Width = 120
        column6.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        column6.CheckBoxAlign = System.Windows.Forms.HorizontalAlignment.Left
        column6.CheckBoxes = False
        column6.ImageIndex = -1
        column6.ItemComparerType = GlacialComponents.Controls.ItemComparerTypes.System
        column6.Name = "status"
        column6.SortType = GlacialComponents.Controls.SortTypes.AlphaNumeric
        column6.Text = "Status"
        column6.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        column6.Width = 200
        Me.ListView.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {column1, column2, column3, column4, column5, column6})
        Me.ListView.ContextMenuStrip = Me.CMenüListview
        Me.ListView.ControlStyle = GlacialComponents.Controls.GLControlStyles.XP
        Me.ListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView.FullRowSelect = True
        Me.ListView.GridColor = System.Drawing.Color.Silver
        Me.ListView.GridLines = GlacialComponents.Controls.GLGridLines.gridHorizontal
        Me.ListView.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridSolid
        Me.ListView.GridTypes = GlacialComponents.Controls.GLGridTypes.gridOnExists
        Me.ListView.HeaderHeight = 22
        Me.ListView.HeaderVisible = True
        Me.ListView.HeaderWordWrap = False
        Me.ListView.HideSelection = False
        Me.ListView.HotColumnTracking = False
        Me.ListView.HotItemTracking = False
        Me.ListView.HotTrackingColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ListView.HoverEvents = True
        Me.ListView.HoverTime = 1
        Me.ListView.ImageList = Me.ImageListStatus
        Me.ListView.ItemHeight = 20
        Me.ListView.ItemWordWrap = False
        Me.ListView.Location = New System.Drawing.Point(4, 4)
        Me.ListView.Margin = New System.Windows.Forms.Padding(4)
        Me.ListView.MultiSelect = True
        Me.ListView.Name = "ListView"
        Me.ListView.Scrollable = True
        Me.ListView.Selectable = True
        Me.ListView.SelectedTextColor = System.Drawing.Color.Yellow
        Me.ListView.SelectionColor = System.Drawing.SystemColors.HotTrack
        Me.ListView.ShowBorder = True
        Me.ListView.ShowFocusRect = False
        Me.HelpProvider1.SetShowHelp(Me.ListView, True)
        Me.ListView.Size = New System.Drawing.Size(810, 492)
        Me.ListView.SuperFlatHeaderColor = System.Drawing.Color.Gainsboro
        Me.ListView.TabIndex = 1
        Me.ListView.Text = "GlacialList1"
        Me.ListView.UnfocusedSelectionColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'TabViewGeänderte
        '
        Me.TabViewGeänderte.ImageIndex = 6
        Me.TabViewGeänderte.Location = New System.Drawing.Point(4, 27)
        Me.TabViewGeänderte.Margin = New System.Windows.Forms.Padding(4)
        Me.TabViewGeänderte.Name = "TabViewGeänderte"
        Me.TabViewGeänderte.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.TabViewGeänderte, True)
        Me.TabViewGeänderte.Size = New System.Drawing.Size(818, 500)
        Me.TabViewGeänderte.TabIndex = 1
        Me.TabViewGeänderte.Text = "Geänderte"
        Me.TabViewGeänderte.UseVisualStyleBackColor = True
        '
        'TabViewNeue
        '
        Me.TabViewNeue.ImageIndex = 7
        Me.TabViewNeue.Location = New System.Drawing.Point(4, 27)
        Me.TabViewNeue.Margin = New System.Windows.Forms.Padding(4)
        Me.TabViewNeue.Name = "TabViewNeue"
        Me.TabViewNeue.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.TabViewNeue, True)
        Me.TabViewNeue.Size = New System.Drawing.Size(818, 500)
        Me.TabViewNeue.TabIndex = 4
        Me.TabViewNeue.Text = "Neue"
        Me.TabViewNeue.UseVisualStyleBackColor = True
        '
        'TabViewBeideseitig
        '
        Me.TabViewBeideseitig.ImageIndex = 9
        Me.TabViewBeideseitig.Location = New System.Drawing.Point(4, 27)
        Me.TabViewBeideseitig.Margin = New System.Windows.Forms.Padding(4)
        Me.TabViewBeideseitig.Name = "TabViewBeideseitig"
        Me.TabViewBeideseitig.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.TabViewBeideseitig, True)
        Me.TabViewBeideseitig.Size = New System.Drawing.Size(818, 500)
        Me.TabViewBeideseitig.TabIndex = 3
        Me.TabViewBeideseitig.Text = "Beidseitig"
        Me.TabViewBeideseitig.UseVisualStyleBackColor = True
        '
        'TabViewGelöschte
        '
        Me.TabViewGelöschte.ImageIndex = 8
        Me.TabViewGelöschte.Location = New System.Drawing.Point(4, 27)
        Me.TabViewGelöschte.Margin = New System.Windows.Forms.Padding(4)
        Me.TabViewGelöschte.Name = "TabViewGelöschte"
        Me.TabViewGelöschte.Padding = New System.Windows.Forms.Padding(4)
        Me.HelpProvider1.SetShowHelp(Me.TabViewGelöschte, True)
        Me.TabViewGelöschte.Size = New System.Drawing.Size(818, 500)
        Me.TabViewGelöschte.TabIndex = 2
        Me.TabViewGelöschte.Text = "Gelöschte"
        Me.TabViewGelöschte.UseVisualStyleBackColor = True
        '
        'TreeViewProfile
        '
        Me.TreeViewProfile.ContextMenuStrip = Me.CMenüProfile
        Me.TreeViewProfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TreeViewProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewProfile.FullRowSelect = True
        Me.TreeViewProfile.HideSelection = False
        Me.TreeViewProfile.HotTracking = True
        Me.TreeViewProfile.ImageIndex = 0
        Me.TreeViewProfile.ImageList = Me.ImageListProfile
        Me.TreeViewProfile.LineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TreeViewProfile.Location = New System.Drawing.Point(4, 4)
        Me.TreeViewProfile.Margin = New System.Windows.Forms.Padding(4)
        Me.TreeViewProfile.Name = "TreeViewProfile"
        Me.TreeViewProfile.SelectedImageIndex = 0
        Me.TreeViewProfile.ShowRootLines = False
        Me.TreeViewProfile.Size = New System.Drawing.Size(251, 494)
        Me.TreeViewProfile.TabIndex = 1
        '
        'ImageListOrdner
        '
        Leerbilder(Me.ImageListOrdner, 3)
        Me.ImageListOrdner.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOrdner.Images.SetKeyName(0, "ordnerzu.gif")
        Me.ImageListOrdner.Images.SetKeyName(1, "ordnerauf.gif")
        Me.ImageListOrdner.Images.SetKeyName(2, "drive.gif")
        '
        'TreeViewOrdner
        '
        Me.TreeViewOrdner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TreeViewOrdner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewOrdner.FullRowSelect = True
        Me.TreeViewOrdner.HideSelection = False
        Me.TreeViewOrdner.HotTracking = True
        Me.TreeViewOrdner.ImageIndex = 0
        Me.TreeViewOrdner.ImageList = Me.ImageListOrdner
        Me.TreeViewOrdner.LineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TreeViewOrdner.Location = New System.Drawing.Point(4, 4)
        Me.TreeViewOrdner.Margin = New System.Windows.Forms.Padding(4)
        Me.TreeViewOrdner.Name = "TreeViewOrdner"
        Me.TreeViewOrdner.SelectedImageIndex = 1
        Me.TreeViewOrdner.Size = New System.Drawing.Size(251, 494)
        Me.TreeViewOrdner.TabIndex = 2
        '
        'TabProfile
        '
        Me.TabProfile.Controls.Add(Me.TabPage1)
        Me.TabProfile.Controls.Add(Me.TabPage2)
        Me.TabProfile.Dock = System.Windows.Forms.DockStyle.Left
        Me.TabProfile.Location = New System.Drawing.Point(7, 6)
        Me.TabProfile.Margin = New System.Windows.Forms.Padding(4)
        Me.TabProfile.Name = "TabProfile"
        Me.TabProfile.SelectedIndex = 0
        Me.TabProfile.Size = New System.Drawing.Size(267, 531)
        Me.TabProfile.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TreeViewProfile)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(259, 502)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Profile"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TreeViewOrdner)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(259, 502)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ordner"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.TabView)
        Me.Panel4.Controls.Add(Me.Splitter1)
        Me.Panel4.Controls.Add(Me.TabProfile)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 51)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Panel4.Size = New System.Drawing.Size(1111, 543)
        Me.Panel4.TabIndex = 17
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.White
        Me.Splitter1.Location = New System.Drawing.Point(274, 6)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(4)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 531)
        Me.Splitter1.TabIndex = 13
        Me.Splitter1.TabStop = False
        '
        'ToolBar
        '
        Me.ToolBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarÖffnen, Me.ToolbarNeu, Me.ToolStripSeparator3, Me.ToolbarEigenschaften, Me.ToolbarLöschen, Me.ToolStripSeparator1, Me.ToolbarAlleQuellenWiederherstellen, Me.ToolStripSeparator4, Me.ToolbarAbgleich, Me.ToolbarSynchronstart})
        Me.ToolBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolBar.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Size = New System.Drawing.Size(1111, 27)
        Me.ToolBar.Stretch = True
        Me.ToolBar.TabIndex = 5
        Me.ToolBar.Text = "ToolStrip1"
        '
        'ToolbarÖffnen
        '
        Me.ToolbarÖffnen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TBarÖffnen, Me.ToolbarZuletztGeöffneteProjekte, Me.ToolbarVerknüpfungen})
        Me.ToolbarÖffnen.Image = My.Resources.Resources.OrdnerÖffnen
        Me.ToolbarÖffnen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarÖffnen.Name = "ToolbarÖffnen"
        Me.ToolbarÖffnen.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolbarÖffnen.Size = New System.Drawing.Size(90, 24)
        Me.ToolbarÖffnen.Text = "Öffnen"
        Me.ToolbarÖffnen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarÖffnen.ToolTipText = "Projektdatenbank öffnen"
        '
        'TBarÖffnen
        '
        Me.TBarÖffnen.Image = CType(resources.GetObject("TBarÖffnen.Image"), System.Drawing.Image)
        Me.TBarÖffnen.Name = "TBarÖffnen"
        Me.TBarÖffnen.Size = New System.Drawing.Size(214, 26)
        Me.TBarÖffnen.Text = "Öffnen..."
        '
        'ToolbarZuletztGeöffneteProjekte
        '
        Me.ToolbarZuletztGeöffneteProjekte.Name = "ToolbarZuletztGeöffneteProjekte"
        Me.ToolbarZuletztGeöffneteProjekte.Size = New System.Drawing.Size(214, 26)
        Me.ToolbarZuletztGeöffneteProjekte.Text = "Zuletzt geöffnete Projekte"
        '
        'ToolbarVerknüpfungen
        '
        Me.ToolbarVerknüpfungen.Name = "ToolbarVerknüpfungen"
        Me.ToolbarVerknüpfungen.Size = New System.Drawing.Size(214, 26)
        Me.ToolbarVerknüpfungen.Text = "Verknüpfungen"
        Me.ToolbarVerknüpfungen.Visible = False
        '
        'ToolbarNeu
        '
        Me.ToolbarNeu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMenüNeueProjektdatenbank, Me.ToolStripMenuItem13, Me.ToolbarNeuesProjekt, Me.ToolbarNeueGruppe, Me.ToolbarNeuesProfil})
        Me.ToolbarNeu.Image = My.Resources.Resources.Hinzufügen
        Me.ToolbarNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarNeu.Name = "ToolbarNeu"
        Me.ToolbarNeu.Size = New System.Drawing.Size(65, 24)
        Me.ToolbarNeu.Text = "Neu"
        Me.ToolbarNeu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarNeu.ToolTipText = "Neues Profil"
        '
        'CMenüNeueProjektdatenbank
        '
        Me.CMenüNeueProjektdatenbank.Image = CType(resources.GetObject("CMenüNeueProjektdatenbank.Image"), System.Drawing.Image)
        Me.CMenüNeueProjektdatenbank.Name = "CMenüNeueProjektdatenbank"
        Me.CMenüNeueProjektdatenbank.Size = New System.Drawing.Size(209, 26)
        Me.CMenüNeueProjektdatenbank.Text = "neue Projektdatenbank..."
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(206, 6)
        '
        'ToolbarNeuesProjekt
        '
        Me.ToolbarNeuesProjekt.Image = CType(resources.GetObject("ToolbarNeuesProjekt.Image"), System.Drawing.Image)
        Me.ToolbarNeuesProjekt.Name = "ToolbarNeuesProjekt"
        Me.ToolbarNeuesProjekt.Size = New System.Drawing.Size(209, 26)
        Me.ToolbarNeuesProjekt.Text = "neues Projekt..."
        '
        'ToolbarNeueGruppe
        '
        Me.ToolbarNeueGruppe.Image = CType(resources.GetObject("ToolbarNeueGruppe.Image"), System.Drawing.Image)
        Me.ToolbarNeueGruppe.Name = "ToolbarNeueGruppe"
        Me.ToolbarNeueGruppe.Size = New System.Drawing.Size(209, 26)
        Me.ToolbarNeueGruppe.Text = "neue Gruppe"
        '
        'ToolbarNeuesProfil
        '
        Me.ToolbarNeuesProfil.Image = CType(resources.GetObject("ToolbarNeuesProfil.Image"), System.Drawing.Image)
        Me.ToolbarNeuesProfil.Name = "ToolbarNeuesProfil"
        Me.ToolbarNeuesProfil.Size = New System.Drawing.Size(209, 26)
        Me.ToolbarNeuesProfil.Text = "neues Profil..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'ToolbarEigenschaften
        '
        Me.ToolbarEigenschaften.Image = My.Resources.Resources.Eigenschaften
        Me.ToolbarEigenschaften.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarEigenschaften.Name = "ToolbarEigenschaften"
        Me.ToolbarEigenschaften.Size = New System.Drawing.Size(105, 24)
        Me.ToolbarEigenschaften.Text = "Eigenschaften"
        Me.ToolbarEigenschaften.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolbarLöschen
        '
        Me.ToolbarLöschen.Image = My.Resources.Resources.Löschen
        Me.ToolbarLöschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarLöschen.Name = "ToolbarLöschen"
        Me.ToolbarLöschen.Size = New System.Drawing.Size(75, 24)
        Me.ToolbarLöschen.Text = "Löschen"
        Me.ToolbarLöschen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'ToolbarAlleQuellenWiederherstellen
        '
        Me.ToolbarAlleQuellenWiederherstellen.Image = My.Resources.Resources.Restore
        Me.ToolbarAlleQuellenWiederherstellen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarAlleQuellenWiederherstellen.Name = "ToolbarAlleQuellenWiederherstellen"
        Me.ToolbarAlleQuellenWiederherstellen.Size = New System.Drawing.Size(70, 24)
        Me.ToolbarAlleQuellenWiederherstellen.Text = "Restore"
        Me.ToolbarAlleQuellenWiederherstellen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarAlleQuellenWiederherstellen.ToolTipText = "alle Quelle des ausgewählten Projektes wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'ToolbarAbgleich
        '
        Me.ToolbarAbgleich.Enabled = False
        Me.ToolbarAbgleich.Image = My.Resources.Resources.Abgleich
        Me.ToolbarAbgleich.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarAbgleich.Name = "ToolbarAbgleich"
        Me.ToolbarAbgleich.Size = New System.Drawing.Size(78, 24)
        Me.ToolbarAbgleich.Text = "Abgleich"
        Me.ToolbarAbgleich.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarAbgleich.ToolTipText = "Dateien vergleichen"
        '
        'ToolbarSynchronstart
        '
        Me.ToolbarSynchronstart.Enabled = False
        Me.ToolbarSynchronstart.Image = My.Resources.Resources.Synchronisieren
        Me.ToolbarSynchronstart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarSynchronstart.Name = "ToolbarSynchronstart"
        Me.ToolbarSynchronstart.Size = New System.Drawing.Size(55, 24)
        Me.ToolbarSynchronstart.Text = "Start"
        Me.ToolbarSynchronstart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarSynchronstart.ToolTipText = "Synchronisation ausführen"
        '
        'HauptMenü
        '
        Me.HauptMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüDatei, Me.MenüBearbeiten, Me.MenüAktionen, Me.MenüExtras, Me.HilfeToolStripMenuItem})
        Me.HauptMenü.Location = New System.Drawing.Point(0, 0)
        Me.HauptMenü.Name = "HauptMenü"
        Me.HauptMenü.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.HauptMenü.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.HauptMenü.Size = New System.Drawing.Size(1111, 24)
        Me.HauptMenü.TabIndex = 6
        Me.HauptMenü.Text = "MenuStrip1"
        '
        'MenüDatei
        '
        Me.MenüDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüNeu, Me.ToolStripMenuItem1, Me.MenüProjektWechseln, Me.MenüZuletztGeöffneteProjekte, Me.MenüVerknüpfungen, Me.ToolStripMenuItem17, Me.MenüBeenden})
        Me.MenüDatei.Name = "MenüDatei"
        Me.MenüDatei.Size = New System.Drawing.Size(46, 20)
        Me.MenüDatei.Text = "&Datei"
        '
        'MenüNeu
        '
        Me.MenüNeu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüNeueProjektdatenbank, Me.ToolStripMenuItem12, Me.MenüNeuesProjekt, Me.MenüNeueGruppe, Me.MenüNeuesProfil})
        Me.MenüNeu.Image = My.Resources.Resources.Hinzufügen
        Me.MenüNeu.Name = "MenüNeu"
        Me.MenüNeu.Size = New System.Drawing.Size(210, 22)
        Me.MenüNeu.Text = "&Neu"
        '
        'MenüNeueProjektdatenbank
        '
        Me.MenüNeueProjektdatenbank.Image = CType(resources.GetObject("MenüNeueProjektdatenbank.Image"), System.Drawing.Image)
        Me.MenüNeueProjektdatenbank.Name = "MenüNeueProjektdatenbank"
        Me.MenüNeueProjektdatenbank.Size = New System.Drawing.Size(205, 22)
        Me.MenüNeueProjektdatenbank.Text = "neue Projekt&datenbank..."
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(202, 6)
        '
        'MenüNeuesProjekt
        '
        Me.MenüNeuesProjekt.Image = My.Resources.Resources.IconNeuesProjekt
        Me.MenüNeuesProjekt.Name = "MenüNeuesProjekt"
        Me.MenüNeuesProjekt.Size = New System.Drawing.Size(205, 22)
        Me.MenüNeuesProjekt.Text = "neues &Projekt..."
        '
        'MenüNeueGruppe
        '
        Me.MenüNeueGruppe.Image = My.Resources.Resources.IconNeueGruppe
        Me.MenüNeueGruppe.Name = "MenüNeueGruppe"
        Me.MenüNeueGruppe.Size = New System.Drawing.Size(205, 22)
        Me.MenüNeueGruppe.Text = "neue &Gruppe"
        '
        'MenüNeuesProfil
        '
        Me.MenüNeuesProfil.Image = My.Resources.Resources.IconNeuesProfil
        Me.MenüNeuesProfil.Name = "MenüNeuesProfil"
        Me.MenüNeuesProfil.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N
        Me.MenüNeuesProfil.Size = New System.Drawing.Size(205, 22)
        Me.MenüNeuesProfil.Text = "&neues Profil..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(207, 6)
        '
        'MenüProjektWechseln
        '
        Me.MenüProjektWechseln.Image = My.Resources.Resources.OrdnerÖffnen
        Me.MenüProjektWechseln.Name = "MenüProjektWechseln"
        Me.MenüProjektWechseln.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O
        Me.MenüProjektWechseln.Size = New System.Drawing.Size(210, 22)
        Me.MenüProjektWechseln.Text = "Ö&ffnen..."
        '
        'MenüZuletztGeöffneteProjekte
        '
        Me.MenüZuletztGeöffneteProjekte.Name = "MenüZuletztGeöffneteProjekte"
        Me.MenüZuletztGeöffneteProjekte.Size = New System.Drawing.Size(210, 22)
        Me.MenüZuletztGeöffneteProjekte.Text = "&Zuletzt geöffnete Projekte"
        '
        'MenüVerknüpfungen
        '
        Me.MenüVerknüpfungen.Image = My.Resources.Resources.Verknüpfung
        Me.MenüVerknüpfungen.Name = "MenüVerknüpfungen"
        Me.MenüVerknüpfungen.Size = New System.Drawing.Size(210, 22)
        Me.MenüVerknüpfungen.Text = "&Verknüpfungen"
        Me.MenüVerknüpfungen.Visible = False
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(207, 6)
        '
        'MenüBeenden
        '
        Me.MenüBeenden.Name = "MenüBeenden"
        Me.MenüBeenden.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.MenüBeenden.Size = New System.Drawing.Size(210, 22)
        Me.MenüBeenden.Text = "&Beenden"
        '
        'MenüBearbeiten
        '
        Me.MenüBearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüEigenschaften, Me.MenüVerknüpfungErstellen, Me.ToolStripMenuItem9, Me.MenüAlleEinträgeEntfernen, Me.MenüEingeleseneDateienAlsAktuellenStandÜbernehmen, Me.ToolStripMenuItem15, Me.MenüAllesMarkieren, Me.MenüMarkierungUmkehren, Me.ToolStripMenuItem16, Me.MenüUmbenennen, Me.MenüLöschen})
        Me.MenüBearbeiten.Name = "MenüBearbeiten"
        Me.MenüBearbeiten.Size = New System.Drawing.Size(75, 20)
        Me.MenüBearbeiten.Text = "&Bearbeiten"
        '
        'MenüEigenschaften
        '
        Me.MenüEigenschaften.Image = My.Resources.Resources.Eigenschaften
        Me.MenüEigenschaften.Name = "MenüEigenschaften"
        Me.MenüEigenschaften.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)
        Me.MenüEigenschaften.Size = New System.Drawing.Size(351, 22)
        Me.MenüEigenschaften.Text = "&Eigenschaften..."
        '
        'MenüVerknüpfungErstellen
        '
        Me.MenüVerknüpfungErstellen.Image = My.Resources.Resources.Verknüpfung
        Me.MenüVerknüpfungErstellen.Name = "MenüVerknüpfungErstellen"
        Me.MenüVerknüpfungErstellen.Size = New System.Drawing.Size(351, 22)
        Me.MenüVerknüpfungErstellen.Text = "&Verknüpfung erstellen..."
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(348, 6)
        '
        'MenüAlleEinträgeEntfernen
        '
        Me.MenüAlleEinträgeEntfernen.Image = CType(resources.GetObject("MenüAlleEinträgeEntfernen.Image"), System.Drawing.Image)
        Me.MenüAlleEinträgeEntfernen.Name = "MenüAlleEinträgeEntfernen"
        Me.MenüAlleEinträgeEntfernen.Size = New System.Drawing.Size(351, 22)
        Me.MenüAlleEinträgeEntfernen.Text = "alle Einträge aus dem &Profil entfernen"
        '
        'MenüEingeleseneDateienAlsAktuellenStandÜbernehmen
        '
        Me.MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Image = CType(resources.GetObject("MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Image"), System.Drawing.Image)
        Me.MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Name = "MenüEingeleseneDateienAlsAktuellenStandÜbernehmen"
        Me.MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Size = New System.Drawing.Size(351, 22)
        Me.MenüEingeleseneDateienAlsAktuellenStandÜbernehmen.Text = "eingelesene Dateien als &aktuellen Stand übernehmen"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(348, 6)
        '
        'MenüAllesMarkieren
        '
        Me.MenüAllesMarkieren.Name = "MenüAllesMarkieren"
        Me.MenüAllesMarkieren.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.MenüAllesMarkieren.Size = New System.Drawing.Size(351, 22)
        Me.MenüAllesMarkieren.Text = "Alles &markieren"
        '
        'MenüMarkierungUmkehren
        '
        Me.MenüMarkierungUmkehren.Name = "MenüMarkierungUmkehren"
        Me.MenüMarkierungUmkehren.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.MenüMarkierungUmkehren.Size = New System.Drawing.Size(351, 22)
        Me.MenüMarkierungUmkehren.Text = "Markierung um&kehren"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(348, 6)
        '
        'MenüUmbenennen
        '
        Me.MenüUmbenennen.Name = "MenüUmbenennen"
        Me.MenüUmbenennen.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.MenüUmbenennen.Size = New System.Drawing.Size(351, 22)
        Me.MenüUmbenennen.Text = "&Umbenennen"
        '
        'MenüLöschen
        '
        Me.MenüLöschen.Image = My.Resources.Resources.Löschen
        Me.MenüLöschen.Name = "MenüLöschen"
        Me.MenüLöschen.Size = New System.Drawing.Size(351, 22)
        Me.MenüLöschen.Text = "&Löschen"
        '
        'MenüAktionen
        '
        Me.MenüAktionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüAbgleich, Me.MenüSynchronstart, Me.ToolStripMenuItem21, Me.MenüMarkierteDateien, Me.MenüAlleDateien, Me.ToolStripMenuItem22, Me.MenüGenerationWiederherstellen, Me.ToolStripMenuItem25, Me.MenüFastSynch, Me.MenüAufräumem})
        Me.MenüAktionen.Name = "MenüAktionen"
        Me.MenüAktionen.Size = New System.Drawing.Size(67, 20)
        Me.MenüAktionen.Text = "A&ktionen"
        '
        'MenüAbgleich
        '
        Me.MenüAbgleich.Enabled = False
        Me.MenüAbgleich.Image = My.Resources.Resources.Abgleich
        Me.MenüAbgleich.Name = "MenüAbgleich"
        Me.MenüAbgleich.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.MenüAbgleich.Size = New System.Drawing.Size(223, 22)
        Me.MenüAbgleich.Text = "&Dateien abgleichen"
        '
        'MenüSynchronstart
        '
        Me.MenüSynchronstart.Enabled = False
        Me.MenüSynchronstart.Image = My.Resources.Resources.Synchronisieren
        Me.MenüSynchronstart.Name = "MenüSynchronstart"
        Me.MenüSynchronstart.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.MenüSynchronstart.Size = New System.Drawing.Size(223, 22)
        Me.MenüSynchronstart.Text = "&Synchronisation starten"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(220, 6)
        '
        'MenüMarkierteDateien
        '
        Me.MenüMarkierteDateien.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüAlsQuelleÜbernehmen, Me.MenüAlsZielÜbernehmen, Me.ToolStripMenuItem7, Me.MenüQuelleLöschen, Me.MenüZielLöschen, Me.ToolStripMenuItem10, Me.MenüIgnorieren, Me.MenüWieEmpfohlen})
        Me.MenüMarkierteDateien.Name = "MenüMarkierteDateien"
        Me.MenüMarkierteDateien.Size = New System.Drawing.Size(223, 22)
        Me.MenüMarkierteDateien.Text = "&markierte Dateien"
        '
        'MenüAlsQuelleÜbernehmen
        '
        Me.MenüAlsQuelleÜbernehmen.Image = CType(resources.GetObject("MenüAlsQuelleÜbernehmen.Image"), System.Drawing.Image)
        Me.MenüAlsQuelleÜbernehmen.Name = "MenüAlsQuelleÜbernehmen"
        Me.MenüAlsQuelleÜbernehmen.Size = New System.Drawing.Size(196, 22)
        Me.MenüAlsQuelleÜbernehmen.Text = "als &Quelle übernehmen"
        '
        'MenüAlsZielÜbernehmen
        '
        Me.MenüAlsZielÜbernehmen.Image = CType(resources.GetObject("MenüAlsZielÜbernehmen.Image"), System.Drawing.Image)
        Me.MenüAlsZielÜbernehmen.Name = "MenüAlsZielÜbernehmen"
        Me.MenüAlsZielÜbernehmen.Size = New System.Drawing.Size(196, 22)
        Me.MenüAlsZielÜbernehmen.Text = "als &Ziel übernehmen"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(193, 6)
        '
        'MenüQuelleLöschen
        '
        Me.MenüQuelleLöschen.Image = CType(resources.GetObject("MenüQuelleLöschen.Image"), System.Drawing.Image)
        Me.MenüQuelleLöschen.Name = "MenüQuelleLöschen"
        Me.MenüQuelleLöschen.Size = New System.Drawing.Size(196, 22)
        Me.MenüQuelleLöschen.Text = "Quelle &löschen"
        '
        'MenüZielLöschen
        '
        Me.MenüZielLöschen.Image = CType(resources.GetObject("MenüZielLöschen.Image"), System.Drawing.Image)
        Me.MenüZielLöschen.Name = "MenüZielLöschen"
        Me.MenüZielLöschen.Size = New System.Drawing.Size(196, 22)
        Me.MenüZielLöschen.Text = "Ziel lö&schen"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(193, 6)
        '
        'MenüIgnorieren
        '
        Me.MenüIgnorieren.Image = CType(resources.GetObject("MenüIgnorieren.Image"), System.Drawing.Image)
        Me.MenüIgnorieren.Name = "MenüIgnorieren"
        Me.MenüIgnorieren.Size = New System.Drawing.Size(196, 22)
        Me.MenüIgnorieren.Text = "&Ignorieren"
        '
        'MenüWieEmpfohlen
        '
        Me.MenüWieEmpfohlen.Image = CType(resources.GetObject("MenüWieEmpfohlen.Image"), System.Drawing.Image)
        Me.MenüWieEmpfohlen.Name = "MenüWieEmpfohlen"
        Me.MenüWieEmpfohlen.Size = New System.Drawing.Size(196, 22)
        Me.MenüWieEmpfohlen.Text = "&wie empfohlen"
        '
        'MenüAlleDateien
        '
        Me.MenüAlleDateien.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuellordnerWiederherstellen, Me.MenüAlleQuellenWiederherstellen, Me.MenüAlleZieleWiederherstellen, Me.ToolStripMenuItem6, Me.MenüAlleIgnorien, Me.MenüAlleWieEmpfohlen})
        Me.MenüAlleDateien.Name = "MenüAlleDateien"
        Me.MenüAlleDateien.Size = New System.Drawing.Size(223, 22)
        Me.MenüAlleDateien.Text = "&alle Dateien"
        '
        'QuellordnerWiederherstellen
        '
        Me.QuellordnerWiederherstellen.Image = My.Resources.Resources.IconSynchronisieren1
        Me.QuellordnerWiederherstellen.Name = "QuellordnerWiederherstellen"
        Me.QuellordnerWiederherstellen.Size = New System.Drawing.Size(290, 22)
        Me.QuellordnerWiederherstellen.Text = "kompletten Quellordner wiederherstellen"
        '
        'MenüAlleQuellenWiederherstellen
        '
        Me.MenüAlleQuellenWiederherstellen.Image = CType(resources.GetObject("MenüAlleQuellenWiederherstellen.Image"), System.Drawing.Image)
        Me.MenüAlleQuellenWiederherstellen.Name = "MenüAlleQuellenWiederherstellen"
        Me.MenüAlleQuellenWiederherstellen.Size = New System.Drawing.Size(290, 22)
        Me.MenüAlleQuellenWiederherstellen.Text = "alle &Quellen wiederherstellen"
        '
        'MenüAlleZieleWiederherstellen
        '
        Me.MenüAlleZieleWiederherstellen.Image = CType(resources.GetObject("MenüAlleZieleWiederherstellen.Image"), System.Drawing.Image)
        Me.MenüAlleZieleWiederherstellen.Name = "MenüAlleZieleWiederherstellen"
        Me.MenüAlleZieleWiederherstellen.Size = New System.Drawing.Size(290, 22)
        Me.MenüAlleZieleWiederherstellen.Text = "alle &Ziele wiederherstellen"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(287, 6)
        '
        'MenüAlleIgnorien
        '
        Me.MenüAlleIgnorien.Image = CType(resources.GetObject("MenüAlleIgnorien.Image"), System.Drawing.Image)
        Me.MenüAlleIgnorien.Name = "MenüAlleIgnorien"
        Me.MenüAlleIgnorien.Size = New System.Drawing.Size(290, 22)
        Me.MenüAlleIgnorien.Text = "&Ignorieren"
        '
        'MenüAlleWieEmpfohlen
        '
        Me.MenüAlleWieEmpfohlen.Image = CType(resources.GetObject("MenüAlleWieEmpfohlen.Image"), System.Drawing.Image)
        Me.MenüAlleWieEmpfohlen.Name = "MenüAlleWieEmpfohlen"
        Me.MenüAlleWieEmpfohlen.Size = New System.Drawing.Size(290, 22)
        Me.MenüAlleWieEmpfohlen.Text = "&wie empfohlen"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(220, 6)
        '
        'MenüGenerationWiederherstellen
        '
        Me.MenüGenerationWiederherstellen.Name = "MenüGenerationWiederherstellen"
        Me.MenüGenerationWiederherstellen.Size = New System.Drawing.Size(223, 22)
        Me.MenüGenerationWiederherstellen.Text = "Generation wiederherstellen"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(220, 6)
        '
        'MenüFastSynch
        '
        Me.MenüFastSynch.Image = My.Resources.Resources.Blitz
        Me.MenüFastSynch.Name = "MenüFastSynch"
        Me.MenüFastSynch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.MenüFastSynch.Size = New System.Drawing.Size(223, 22)
        Me.MenüFastSynch.Text = "&FastSynch..."
        '
        'MenüAufräumem
        '
        Me.MenüAufräumem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüLeereOrdnerLöschen, Me.MenüPapierkörbeLeeren, Me.MenüFestplattenDefragmentieren})
        Me.MenüAufräumem.Name = "MenüAufräumem"
        Me.MenüAufräumem.Size = New System.Drawing.Size(223, 22)
        Me.MenüAufräumem.Text = "Aufräumen"
        '
        'MenüLeereOrdnerLöschen
        '
        Me.MenüLeereOrdnerLöschen.Name = "MenüLeereOrdnerLöschen"
        Me.MenüLeereOrdnerLöschen.Size = New System.Drawing.Size(223, 22)
        Me.MenüLeereOrdnerLöschen.Text = "leere Ordner löschen"
        '
        'MenüPapierkörbeLeeren
        '
        Me.MenüPapierkörbeLeeren.Name = "MenüPapierkörbeLeeren"
        Me.MenüPapierkörbeLeeren.Size = New System.Drawing.Size(223, 22)
        Me.MenüPapierkörbeLeeren.Text = "Papierkörbe leeren"
        '
        'MenüFestplattenDefragmentieren
        '
        Me.MenüFestplattenDefragmentieren.Name = "MenüFestplattenDefragmentieren"
        Me.MenüFestplattenDefragmentieren.Size = New System.Drawing.Size(223, 22)
        Me.MenüFestplattenDefragmentieren.Text = "Festplatten defragmentieren"
        '
        'MenüExtras
        '
        Me.MenüExtras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogfilesToolStripMenuItem, Me.ToolStripMenuItem18, Me.MenüDatenbankwartung, Me.ToolStripMenuItem19, Me.MenüOptionen})
        Me.MenüExtras.Name = "MenüExtras"
        Me.MenüExtras.Size = New System.Drawing.Size(49, 20)
        Me.MenüExtras.Text = "E&xtras"
        '
        'LogfilesToolStripMenuItem
        '
        Me.LogfilesToolStripMenuItem.Name = "LogfilesToolStripMenuItem"
        Me.LogfilesToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.LogfilesToolStripMenuItem.Text = "&Logfiles..."
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(172, 6)
        '
        'MenüDatenbankwartung
        '
        Me.MenüDatenbankwartung.Name = "MenüDatenbankwartung"
        Me.MenüDatenbankwartung.Size = New System.Drawing.Size(175, 22)
        Me.MenüDatenbankwartung.Text = "&Datenbankwartung"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(172, 6)
        '
        'MenüOptionen
        '
        Me.MenüOptionen.Name = "MenüOptionen"
        Me.MenüOptionen.Size = New System.Drawing.Size(175, 22)
        Me.MenüOptionen.Text = "&Optionen..."
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenüOnlinehandbuch, Me.MenüAktuelleNews, Me.ToolStripMenuItem23, Me.MenüLiveUpdate, Me.FreischaltenToolStripMenuItem, Me.ToolStripMenuItem20, Me.HomepageToolStripMenuItem})
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HilfeToolStripMenuItem.Text = "&Hilfe"
        '
        'MenüOnlinehandbuch
        '
        Me.MenüOnlinehandbuch.Image = CType(resources.GetObject("MenüOnlinehandbuch.Image"), System.Drawing.Image)
        Me.MenüOnlinehandbuch.Name = "MenüOnlinehandbuch"
        Me.MenüOnlinehandbuch.Size = New System.Drawing.Size(172, 22)
        Me.MenüOnlinehandbuch.Text = "Onlinehandbuch..."
        '
        'MenüAktuelleNews
        '
        Me.MenüAktuelleNews.Name = "MenüAktuelleNews"
        Me.MenüAktuelleNews.Size = New System.Drawing.Size(172, 22)
        Me.MenüAktuelleNews.Text = "aktuelle News"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(169, 6)
        '
        'MenüLiveUpdate
        '
        Me.MenüLiveUpdate.Image = CType(resources.GetObject("MenüLiveUpdate.Image"), System.Drawing.Image)
        Me.MenüLiveUpdate.Name = "MenüLiveUpdate"
        Me.MenüLiveUpdate.Size = New System.Drawing.Size(172, 22)
        Me.MenüLiveUpdate.Text = "&LiveUpdate..."
        '
        'FreischaltenToolStripMenuItem
        '
        Me.FreischaltenToolStripMenuItem.Name = "FreischaltenToolStripMenuItem"
        Me.FreischaltenToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.FreischaltenToolStripMenuItem.Text = "&Freischalten..."
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(169, 6)
        '
        'HomepageToolStripMenuItem
        '
        Me.HomepageToolStripMenuItem.Name = "HomepageToolStripMenuItem"
        Me.HomepageToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.HomepageToolStripMenuItem.Text = "&Info..."
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "https://www.help.example/Programmfunktionen/Synchronstatus.htm"
        '
        'FileLogger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1111, 616)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.HauptMenü)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.HauptMenü
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FileLogger"
        Me.Text = "FileLogger"
        Me.CMenüProfile.ResumeLayout(False)
        Me.CMenüListview.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabView.ResumeLayout(False)
        Me.TabViewAlle.ResumeLayout(False)
        Me.TabProfile.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.HauptMenü.ResumeLayout(False)
        Me.HauptMenü.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
