Partial Class FileLogger
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenüAbgleich As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüSynchronstart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageListProfile As System.Windows.Forms.ImageList
    Friend WithEvents ImageListStatus As System.Windows.Forms.ImageList
    Friend WithEvents MenüMarkierteDateien As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlleDateien As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlleQuellenWiederherstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlleZieleWiederherstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüAlleIgnorien As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlleWieEmpfohlen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlsZielÜbernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüZielLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlsQuelleÜbernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüQuelleLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüWieEmpfohlen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüIgnorieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeViewProfile As System.Windows.Forms.TreeView
    Friend WithEvents ImageListOrdner As System.Windows.Forms.ImageList
    Friend WithEvents TreeViewOrdner As System.Windows.Forms.TreeView
    Friend WithEvents TabProfile As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents MenüNeueProjektdatenbank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüProjektWechseln As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CMenüNeueProjektdatenbank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CMenüVerknüpfungErstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüVerknüpfungErstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomepageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüEingeleseneDateienAlsAktuellenStandÜbernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüEingeleseneDateienAlsAktuellenStandÜbernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüAllesMarkieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüMarkierungUmkehren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüZuletztGeöffneteProjekte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ToolbarÖffnen As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TBarÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarZuletztGeöffneteProjekte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüVerknüpfungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarVerknüpfungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator

End Class
