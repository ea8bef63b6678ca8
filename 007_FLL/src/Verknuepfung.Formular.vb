' Designer-side part of the myVerknüpfung form: it declares the form's controls as WithEvents
' fields, holds an ErrorProvider and a Boolean array, runs InitializeComponent on construction and
' releases the designer's component container on disposal.
#Region "Imports"

Imports FLL.CommonFunctions
Imports FLL.INI_DLL

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class myVerknüpfung
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in other parts of this partial class attach to these controls
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SuffixIsRoot As System.Windows.Forms.CheckBox
    Friend WithEvents GenerationUmbenennen As System.Windows.Forms.CheckBox
    Friend WithEvents DriveAround As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Spiegelung As System.Windows.Forms.Panel
    Friend WithEvents ProfilListeAlternativ As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ProfilListe As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ProfilIdListe As System.Windows.Forms.ComboBox
    Friend WithEvents ProfilIdListeAlternativ As System.Windows.Forms.ComboBox
    Friend WithEvents ProfilAlternativ As System.Windows.Forms.TextBox
    Friend WithEvents PanelUrl As System.Windows.Forms.Panel
    Friend WithEvents URL2 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents URL2Wait As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents URLWait As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GenerationenAnlegen As System.Windows.Forms.RadioButton
    Friend WithEvents generationenfullhd As System.Windows.Forms.RadioButton
    Friend WithEvents PanelGenerationenFullHDReserve As System.Windows.Forms.Panel
    Friend WithEvents generationenfullhdreserve As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents URLVorher As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents URLVorherWait As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

#Region "Membervariablen"

    ''' <summary>
    ''' Created together with the form instance, so each form has its own ErrorProvider.
    ''' </summary>
    Private Fehler As New System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' VB array bounds are inclusive, so an upper bound of 90 gives 91 Boolean slots, indices 0
    ''' through 90, all initially False.
    ''' </summary>
    Dim Laufwerke(90) As Boolean

#End Region

    ''' <summary>
    ''' InitializeComponent runs first, so the WithEvents controls above are set before any other
    ''' constructor code could use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The attribute makes the debugger step over this method when only user code is debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization,
        ' and components stays Nothing if nothing was ever added to it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in every case so the base Form can run its own cleanup.
        MyBase.Dispose(disposing)
    End Sub

End Class
