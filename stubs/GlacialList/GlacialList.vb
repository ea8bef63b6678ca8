' Stand-in for the GlacialList control (GlacialComponents.Controls) over a WinForms ListView in detail view.
Imports System.Drawing
Imports System.Windows.Forms

Namespace GlacialComponents.Controls

    Public Enum GLActivatedEmbeddedTypes
        None
    End Enum
    Public Enum ItemComparerTypes
        System
    End Enum
    Public Enum SortTypes
        AlphaNumeric
        DateString
    End Enum
    Public Enum GLControlStyles
        Normal
        XP
    End Enum
    Public Enum GLGridLines
        gridNone
        gridHorizontal
    End Enum
    Public Enum GLGridLineStyles
        gridSolid
    End Enum
    Public Enum GLGridTypes
        gridOnExists
    End Enum

    Public Class ChangedEventArgs
        Inherits EventArgs
        Public Column As GLColumn
        Public Sub New(ByVal Column As GLColumn)
            Me.Column = Column
        End Sub
    End Class

    ''' <summary>A column; the designer's display settings are kept, TextAlignment sets the header alignment.</summary>
    Public Class GLColumn
        Inherits ColumnHeader
        Public ActivatedEmbeddedType As GLActivatedEmbeddedTypes
        Public CheckBoxAlign As HorizontalAlignment
        Public CheckBoxes As Boolean
        Public ItemComparerType As ItemComparerTypes
        Public SortType As SortTypes
        Public WriteOnly Property TextAlignment As ContentAlignment
            Set(ByVal value As ContentAlignment)
                ' Only MiddleCenter gives a centred header here, and every other value becomes
                ' Left, right-aligned ones included, whereas GlacialList aligns the header text by
                ' the full ContentAlignment.
                If value = ContentAlignment.MiddleCenter Then TextAlign = HorizontalAlignment.Center Else TextAlign = HorizontalAlignment.Left
            End Set
        End Property
    End Class

    ''' <summary>A cell; ImageIndex is kept (a ListView cell shows no image of its own).</summary>
    Public Class GLSubItem
        Inherits ListViewItem.ListViewSubItem
        Public ImageIndex As Integer = -1
    End Class

    ''' <summary>A row: its cells count from 0 with the first one added (a ListViewItem starts with one cell).</summary>
    Public Class GLItem
        Inherits ListViewItem
        Private Zellen As GLSubItemCollection
        Public Sub New()
            UseItemStyleForSubItems = False
            Zellen = New GLSubItemCollection(Me)
        End Sub
        Public Shadows ReadOnly Property SubItems As GLSubItemCollection
            Get
                Return Zellen
            End Get
        End Property
        Friend ReadOnly Property Basis As ListViewSubItemCollection
            Get
                Return MyBase.SubItems
            End Get
        End Property
    End Class

    Public Class GLSubItemCollection
        Private Zeile As GLItem
        Private Anzahl As Integer
        Friend Sub New(ByVal Zeile As GLItem)
            Me.Zeile = Zeile
        End Sub
        Public Sub AddRange(ByVal Zellen As GLSubItem())
            For Each Zelle As GLSubItem In Zellen
                If Anzahl = 0 Then Zeile.Basis(0) = Zelle Else Zeile.Basis.Add(Zelle)
                Anzahl += 1
            Next
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Anzahl
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As GLSubItem
            Get
                Return CType(Zeile.Basis(Index), GLSubItem)
            End Get
        End Property
    End Class

    Public Class GLItemCollection
        Private Liste As GlacialList
        Friend Sub New(ByVal Liste As GlacialList)
            Me.Liste = Liste
        End Sub
        Public Sub AddRange(ByVal Zeilen As GLItem())
            Liste.Basis.AddRange(Zeilen)
        End Sub
        Public Sub Clear()
            Liste.Basis.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Basis.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As GLItem
            Get
                Return CType(Liste.Basis(Index), GLItem)
            End Get
        End Property
    End Class

    ''' <summary>The list: a ListView in detail view; the designer's look settings are kept and ignored.</summary>
    Public Class GlacialList
        Inherits ListView
        Public Event ColumnChangedEvent(ByVal source As Object, ByVal e As ChangedEventArgs)
        Private Zeilen As GLItemCollection
        Public AllowColumnResize, AlternatingColors, AutoHeight, BackgroundStretchToFit, HeaderVisible, HeaderWordWrap As Boolean
        Public HotColumnTracking, HotItemTracking, HoverEvents, ItemWordWrap, Selectable, ShowBorder, ShowFocusRect As Boolean
        Public AlternateBackground, GridColor, HotTrackingColor, SelectedTextColor, SelectionColor, SuperFlatHeaderColor, UnfocusedSelectionColor As Color
        Public ControlStyle As GLControlStyles
        Public GridLineStyle As GLGridLineStyles
        Public GridTypes As GLGridTypes
        Public HeaderHeight, HoverTime, ItemHeight As Integer

        Public Sub New()
            View = View.Details
            Zeilen = New GLItemCollection(Me)
        End Sub
        Public Shadows ReadOnly Property Items As GLItemCollection
            Get
                Return Zeilen
            End Get
        End Property
        Friend ReadOnly Property Basis As ListViewItemCollection
            Get
                Return MyBase.Items
            End Get
        End Property
        Public ReadOnly Property SelectedIndicies As SelectedIndexCollection
            Get
                Return SelectedIndices
            End Get
        End Property
        Public Property ImageList As ImageList
            Get
                Return SmallImageList
            End Get
            Set(ByVal value As ImageList)
                SmallImageList = value
            End Set
        End Property
        Public Shadows WriteOnly Property GridLines As GLGridLines
            Set(ByVal value As GLGridLines)
                ' Any value other than gridNone turns on the ListView's full grid, which draws row
                ' and column lines alike, so gridHorizontal shows vertical lines here too, unlike
                ' GlacialList's horizontal-only setting.
                MyBase.GridLines = value <> GLGridLines.gridNone
            End Set
        End Property
        Protected Overrides Sub OnColumnWidthChanged(ByVal e As ColumnWidthChangedEventArgs)
            MyBase.OnColumnWidthChanged(e)
            RaiseEvent ColumnChangedEvent(Me, New ChangedEventArgs(TryCast(Columns(e.ColumnIndex), GLColumn)))
        End Sub
    End Class
End Namespace
