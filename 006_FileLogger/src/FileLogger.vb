' Designer-style partial half of a Windows Forms main window that declares its menus, toolbar,
' status bar, tab pages and list control, and handles construction and disposal. Each control is a
' WithEvents field, so any Handles clause on it attaches when a control object is assigned and
' detaches when the field is replaced. The constructor runs InitializeComponent before anything
' else, and the controls must be assigned there before other code touches them. Dispose releases
' the components container before the base form's own teardown.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As with every WithEvents field here, it starts as Nothing, and using a member on it before
    ''' InitializeComponent assigns it raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents HauptMenü As System.Windows.Forms.MenuStrip
    Friend WithEvents MenüDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüBearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAktionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenüNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenüBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüExtras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüDatenbankwartung As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Context menu with its own items (the CMenü fields), so the same actions can be reached by
    ''' right-click as well as from the main menu and the toolbar.
    ''' </summary>
    Friend WithEvents CMenüProfile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenüLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AbbrechenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüNeueGruppe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüNeuesProfil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMenüNeuesProjekt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüLöschen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Second, separate context menu whose name ties it to the list control. It keeps list-level
    ''' actions apart from those in CMenüProfile.
    ''' </summary>
    Friend WithEvents CMenüListview As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüAlsQuelleÜbernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüAlsZielÜbernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMenüQuelleLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüZielLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMenüIgnorieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüWieEmpfohlen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüNeuesProjekt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüNeueGruppe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüNeuesProfil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CMenüEigenschaften As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüEigenschaften As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüUmbenennen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüUmbenennen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüAlleEinträgeEntfernen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAlleEinträgeEntfernen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Tab control whose five pages (all, changed, deleted, both sides, new) give different views.
    ''' Only one list control field is declared, so the pages do not each get their own list field.
    ''' </summary>
    Friend WithEvents TabView As System.Windows.Forms.TabControl
    Friend WithEvents TabViewAlle As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Third-party GlacialComponents list control, not the standard ListView, despite the field
    ''' name. Code that uses it has to follow that library's API.
    ''' </summary>
    Friend WithEvents ListView As GlacialComponents.Controls.GlacialList
    Friend WithEvents TabViewGeänderte As System.Windows.Forms.TabPage
    Friend WithEvents TabViewGelöschte As System.Windows.Forms.TabPage
    Friend WithEvents TabViewBeideseitig As System.Windows.Forms.TabPage
    Friend WithEvents TabViewNeue As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Split button: a click on its main part raises its own event, and the arrow opens the three
    ''' drop-down items declared below it.
    ''' </summary>
    Friend WithEvents ToolbarNeu As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolbarNeuesProjekt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarNeueGruppe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarNeuesProfil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarEigenschaften As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolbarLöschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbarAbgleich As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarSynchronstart As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenüOptionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LogfilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüLiveUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenüFastSynch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüAufräumem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Folder picker dialog. Its result only means something after ShowDialog returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents BrowserDialog As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' Progress bar hosted in the status strip. Its Value must stay between Minimum and Maximum, or
    ''' the setter throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents MenüLeereOrdnerLöschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüPapierkörbeLeeren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüFestplattenDefragmentieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FreischaltenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüOnlinehandbuch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MenüAktuelleNews As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenüGenerationWiederherstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Splitter works only when it is docked next to another docked control in the form's control
    ''' order.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents QuellordnerWiederherstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenüAlleQuelleWiederherstellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarAlleQuellenWiederherstellen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator

#Region "Konstanten"

    ''' <summary>
    ''' Set at declaration, so the field holds a String object from construction on, not Nothing,
    ''' until other code assigns it.
    ''' </summary>
    Private AusgewählterOrdner As String = ""
    ''' <summary>
    ''' Class-level Dim is Private, and an unassigned Boolean starts as False, so this flag is False
    ''' until code sets it.
    ''' </summary>
    Dim Formstart As Boolean

#End Region

    ''' <summary>
    ''' InitializeComponent must come first so that the controls exist and their event wiring is in
    ''' place before any other setup in a constructor or the Load event uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' only then, not during finalization, when they may already have been collected.
        If disposing Then
            ' Guards against a container that was never created. Calling Dispose on Nothing would
            ' throw.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base Form always releases its window handle and child
        ' controls, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
