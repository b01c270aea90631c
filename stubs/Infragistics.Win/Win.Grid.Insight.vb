' Stand-in for more of Infragistics.Win.UltraWinGrid of the commercial WinForms control library (the
' column chooser, a column's editor with its data filter, child bands of a row, sort-change event,
' column scroll region), which can't be had; members the analysis grid of 046 calls. The stand-in
' grid does not group rows, so a row has no child bands.

Namespace Infragistics.Win

    Public Enum ConversionDirection
        EditorToOwner = 0
        OwnerToEditor
        DisplayToEditor
        EditorToDisplay
    End Enum

    Public Class EditorDataFilterConvertArgs
        Public Sub New(value As Object, direction As ConversionDirection, context As Object)
            Me.Value = value
            Me.Direction = direction
            Me.Context = context
        End Sub
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Direction As ConversionDirection
        Public ReadOnly Property Context As Object
        Public Property Handled As Boolean
        Public Property IsValid As Boolean = True
    End Class

    ''' <summary>Converts a cell's value on its way between the data, the editor and the display.</summary>
    Public Interface IEditorDataFilter
        Function Convert(conversionArgs As EditorDataFilterConvertArgs) As Object
    End Interface

    Public Class EmbeddableEditorBase
        Public Property DataFilter As IEditorDataFilter
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

    Public Enum RowLayoutSizing
        [Default] = 0
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum RowConnectorStyle
        [Default] = 0
        None
        Dotted
        Dashed
        Solid
        Inset
        Raised
    End Enum

    Partial Public Class UltraGridOverride
        Public Property AllowRowLayoutCellSizing As RowLayoutSizing
        Public Property AllowRowLayoutLabelSizing As RowLayoutSizing
    End Class

    Partial Public Class UltraGridColumn
        Public ReadOnly Property Editor As New EmbeddableEditorBase()
    End Class

    Public Class ChildBand
        Public Sub New(band As UltraGridBand, rows As IList(Of UltraGridRow))
            Me.Band = band
            Me.Rows = New RowsCollection(rows)
        End Sub
        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property Rows As RowsCollection
    End Class

    Partial Public Class UltraGridRow
        ''' <summary>The bands under this row; the stand-in grid binds flat lists, so there are none.</summary>
        Public ReadOnly Property ChildBands As New System.Collections.ObjectModel.Collection(Of ChildBand)
    End Class

    Partial Public Class RowsCollection
        Public Function GetRowAtVisibleIndex(visibleIndex As Integer) As UltraGridRow
            Dim visible = Me.Where(Function(r) Not r.Hidden).ToList()
            Return If(visibleIndex >= 0 AndAlso visibleIndex < visible.Count, visible(visibleIndex), Nothing)
        End Function
    End Class

    Public Class ColScrollRegion
        Public Sub ScrollRowIntoView(row As UltraGridRow, rowScrollRegion As RowScrollRegion)
            If rowScrollRegion IsNot Nothing Then rowScrollRegion.ScrollRowIntoView(row)
        End Sub
    End Class

    Public Class BandEventArgs
        Inherits EventArgs
        Public Sub New(band As UltraGridBand)
            Me.Band = band
        End Sub
        Public ReadOnly Property Band As UltraGridBand
    End Class

    Partial Public Class UltraGrid
        Public Event AfterSortChange As EventHandler(Of BandEventArgs)
        Public ReadOnly Property ActiveColScrollRegion As New ColScrollRegion()
    End Class

    ''' <summary>The grid beside the analysis grid that chooses its columns; SourceGrid is the grid whose columns it lists.</summary>
    Public Class UltraGridColumnChooser
        Inherits UltraGridBase
        Public Property SourceGrid As UltraGrid
        Public Property StyleLibraryName As String
        Public Property StyleSetName As String
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

    Partial Public Class UltraGridLayout
        Private m_Grid As UltraGridBase
        ''' <summary>The grid this layout lays out (set by the grid).</summary>
        Public Property Grid As UltraGridBase
            Get
                Return m_Grid
            End Get
            Friend Set(value As UltraGridBase)
                m_Grid = value
            End Set
        End Property
        Public Property RowConnectorStyle As RowConnectorStyle
        Public ReadOnly Property Rows As RowsCollection
            Get
                Return If(Grid Is Nothing, Nothing, Grid.Rows)
            End Get
        End Property
        Public Property ActiveRow As UltraGridRow
            Get
                Return If(Grid Is Nothing, Nothing, Grid.ActiveRow)
            End Get
            Set(value As UltraGridRow)
                If Grid IsNot Nothing Then Grid.ActiveRow = value
            End Set
        End Property
    End Class

End Namespace
