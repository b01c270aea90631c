' Stand-in for grid members of the commercial WinForms control library (Infragistics.Win.UltraWinGrid)
' that the V4 dashboard (006) calls, which can't be had: added to the plain stand-in's grid.

Namespace Infragistics.Win.UltraWinGrid

    Public Enum Nullable
        Automatic
        Null
        EmptyString
        [Nothing]
        Disallow
    End Enum

    Public Enum GroupByMode
        [Default] = 0
        Value = 1
        FirstCharacter = 2
        [Text] = 3
        [Date] = 4
        [Hour] = 5
        [Minute] = 6
        [Month] = 7
        Quarter = 8
        [Year] = 9
        OutlookDate = 10
        [Second] = 11
        [DateTime] = 12
    End Enum

    Public Enum SiblingRow
        First
        Last
        Previous
        [Next]
    End Enum

    Public Enum GridRowType
        DataRow
        GroupByRow
    End Enum

    Public Enum RowSizingArea
        [Default]
        RowSelectorsOnly
        RowBordersOnly
        EntireRow
    End Enum

    Public Enum NewBandLoadStyle
        [Default]
        Show
        Hide
    End Enum

    Public Enum SortDirection
        None
        Ascending
        Descending
    End Enum

    Public Enum GroupByRowInitialExpansionState
        [Default]
        Collapsed
        Expanded
        ExpandFirstGroup
    End Enum

    Public Enum HeaderCheckBoxVisibility
        [Default]
        Never
        Always
        WhenUsingCheckEditor
    End Enum

    Public Enum RowScrollAction
        LineUp
        LineDown
        PageUp
        PageDown
        Top
        Bottom
    End Enum

    Partial Public Class UltraGridBand
        Public Property SummaryFooterCaption As String
        Public Property GroupHeadersVisible As Boolean
        Public Property Indentation As Integer
        ''' <summary>The rows of this band in the grid that shows it.</summary>
        Public Function GetRowEnumerator(rowType As GridRowType) As IEnumerable(Of UltraGridRow)
            Dim grid = If(Layout Is Nothing, Nothing, Layout.Grid)
            If grid Is Nothing Then Return New List(Of UltraGridRow)
            Return grid.Rows.Where(Function(r) r.Band Is Me AndAlso (rowType = GridRowType.DataRow) = r.IsDataRow).ToList()
        End Function
    End Class

    Partial Public Class UltraGridLayout
        Public Property RowConnectorColor As Color
        Public Property ColumnChooserEnabled As DefaultableBoolean
        Public Property NewBandLoadStyle As NewBandLoadStyle
    End Class

    Partial Public Class UltraGridOverride
        Public Property MaxSelectedCells As Integer
        Public Sub ResetMaxSelectedCells()
            MaxSelectedCells = 0
        End Sub
        Public Property SummaryFooterCaptionVisible As DefaultableBoolean
        Public Property GroupByColumnsHidden As DefaultableBoolean
        Public Property RowSelectorWidth As Integer
        Public Property RowSpacingBefore As Integer
        Public Property RowSizingArea As RowSizingArea
        Public Property SelectedAppearancesEnabled As DefaultableBoolean
        Public Property GroupByColumnAppearance As New Appearance()
        Public Property GroupByRowInitialExpansionState As GroupByRowInitialExpansionState
    End Class

    Partial Public Class UltraGridColumn
        ''' <summary>The control that edits the column's cells (a combo or editor on the form).</summary>
        Public Property EditorComponent As Object
        Public Property GroupByMode As GroupByMode
        Public Property MaxValue As Object
        Public Property MinValue As Object
        Public Property AutoSizeEdit As DefaultableBoolean
        Public Property AutoCompleteMode As Infragistics.Win.AutoCompleteMode
        Public Property SortComparer As IComparer
        Public Property Formula As String
        Public Property InitialSortDirection As SortDirection
        ''' <summary>Exchanges the two columns' places in their band.</summary>
        Public Sub Swap(other As UltraGridColumn)
            Dim a = Header.VisiblePosition
            Header.VisiblePosition = other.Header.VisiblePosition
            other.Header.VisiblePosition = a
        End Sub
    End Class

    Partial Public Class ColumnHeader
        Public Property CheckBoxVisibility As HeaderCheckBoxVisibility
    End Class

    Partial Public Class UltraGridCell
        Public ReadOnly Property Band As UltraGridBand
            Get
                Return Row.Band
            End Get
        End Property
        Public ReadOnly Property EditorComponentResolved As Object
            Get
                Return Column.EditorComponent
            End Get
        End Property
    End Class

    Partial Public Class UltraGridRow
        ''' <summary>The row before or after this one (or the first or last) among its grid's rows of the same band.</summary>
        Public Function GetSibling(which As SiblingRow) As UltraGridRow
            If Grid Is Nothing Then Return Nothing
            Dim rows = Grid.Rows.Where(Function(r) r.Band Is Band AndAlso r.ParentRow Is ParentRow).ToList()
            Dim i = rows.IndexOf(Me)
            Select Case which
                Case SiblingRow.First : Return If(rows.Count = 0, Nothing, rows(0))
                Case SiblingRow.Last : Return If(rows.Count = 0, Nothing, rows(rows.Count - 1))
                Case SiblingRow.Previous : Return If(i > 0, rows(i - 1), Nothing)
                Case SiblingRow.Next : Return If(i >= 0 AndAlso i < rows.Count - 1, rows(i + 1), Nothing)
            End Select
            Return Nothing
        End Function
        Public Sub PerformAutoSize()
        End Sub
        Public ReadOnly Property IsExpanded As Boolean
            Get
                Return Expanded
            End Get
        End Property
        Public Property Activated As Boolean
            Get
                Return IsActiveRow
            End Get
            Set(value As Boolean)
                If value AndAlso Grid IsNot Nothing Then Grid.ActiveRow = Me
            End Set
        End Property
        Public Sub CancelUpdate()
        End Sub
    End Class

    Partial Public Class RowScrollRegion
        Public Sub Scroll(action As RowScrollAction)
        End Sub
    End Class

    Partial Public Class UltraGrid
        Public Property CalcManager As Object
        Public Property ImageList As ImageList
        Public Property DrawFilter As Object
        ''' <summary>The cell being edited: the first cell of the active row, Nothing when no row is active.</summary>
        Public ReadOnly Property ActiveCell As UltraGridCell
            Get
                If ActiveRow Is Nothing OrElse ActiveRow.Band Is Nothing OrElse ActiveRow.Band.Columns.Count = 0 Then Return Nothing
                Return ActiveRow.Cells(0)
            End Get
        End Property
        Public Event BeforeRowExpanded As EventHandler(Of CancelableRowEventArgs)
    End Class

    Partial Public Class UltraCombo
        Public Property CalcManager As Object
        Public Property AllowNull As DefaultableBoolean
        Public Property MaxLength As Integer
        Public Property UseFlatMode As DefaultableBoolean
        Public Property DropDownButtonDisplayStyle As Infragistics.Win.ButtonDisplayStyle
        Public Event ItemNotInList As EventHandler
    End Class

End Namespace
