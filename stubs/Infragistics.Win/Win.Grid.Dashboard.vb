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
        FirstThreeCharacters = 13
        ''' <summary>Added to a mode: the column groups its rows with no group-by header of its own.</summary>
        Hidden = 14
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
        ''' <summary>Puts back the values the cells held before their edits since the last update.</summary>
        Public Sub CancelUpdate()
            For Each Edit In m_Originals
                FindProperty(Edit.Key.Key).SetValue(ListObject, Edit.Value)
            Next
            m_Originals.Clear()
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
        ''' <summary>The active row's activated cell, else its first cell; Nothing when no row is active.</summary>
        Public ReadOnly Property ActiveCell As UltraGridCell
            Get
                If ActivatedCell IsNot Nothing AndAlso ActivatedCell.Row Is ActiveRow Then Return ActivatedCell
                If ActiveRow Is Nothing OrElse ActiveRow.Band Is Nothing OrElse ActiveRow.Band.Columns.Count = 0 Then Return Nothing
                Return ActiveRow.Cells(0)
            End Get
        End Property
        Public Event BeforeRowExpanded As EventHandler(Of CancelableRowEventArgs)
        Public Event AfterRowExpanded As EventHandler(Of RowEventArgs)
        Public Event AfterRowCollapsed As EventHandler(Of RowEventArgs)
    End Class

    Partial Public Class UltraCombo
        Public Property CalcManager As Object
        Public Property AllowNull As DefaultableBoolean
        Public Property MaxLength As Integer
        Public Property UseFlatMode As DefaultableBoolean
        Public Property DropDownButtonDisplayStyle As Infragistics.Win.ButtonDisplayStyle
        Public Event ItemNotInList As EventHandler(Of Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs)
        ''' <summary>A list-bound combo left with text that matches no row raises ItemNotInList; the handler may keep the focus.</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            MyBase.OnValidating(e)
            If LimitToList AndAlso SelectedRow Is Nothing AndAlso Not String.IsNullOrEmpty(MyBase.Text) Then
                Dim args As New Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs(MyBase.Text)
                RaiseEvent ItemNotInList(Me, args)
                If args.RetainFocus Then e.Cancel = True
            End If
        End Sub
    End Class

    Public Enum ChildRow
        First
        Last
    End Enum

    Partial Public Class UltraGridColumn
        Public Property InvalidValueBehavior As InvalidValueBehavior
    End Class

    Partial Public Class ColumnsCollection
        ''' <summary>Adds a column of the given key at the given place.</summary>
        Public Overloads Function Insert(index As Integer, key As String) As UltraGridColumn
            If Contains(key) Then Return Me(key)
            Dim c As New UltraGridColumn(key)
            MyBase.Insert(index, c)
            Return c
        End Function
    End Class

    ''' <summary>A group of columns under one shared header.</summary>
    Public Class UltraGridGroup
        Public Sub New()
        End Sub
        Public Sub New(key As String, id As Integer)
            Me.Key = key
            Me.Header.Caption = key
        End Sub
        Public Property Key As String
        Public ReadOnly Property Header As New HeaderBase()
        Public Property Hidden As Boolean
    End Class

    Public Class GroupsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridGroup)
        Public Sub AddRange(groups As UltraGridGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
        Public Overloads Function Add(key As String) As UltraGridGroup
            Dim g As New UltraGridGroup(key, Count)
            Add(g)
            Return g
        End Function
    End Class

    Partial Public Class UltraGridBand
        Public ReadOnly Property Groups As New GroupsCollection()
    End Class

    Partial Public Class UltraGridRow
        ''' <summary>Refreshes the row (and, with recursive, its child rows: the stand-in's rows have none).</summary>
        Public Sub Refresh(action As RefreshRow, recursive As Boolean)
            Refresh(action)
        End Sub
        ''' <summary>The row's first or last child row: a group-by row's first or last row; a data row of the stand-in has no child band, so Nothing.</summary>
        Public Function GetChild(which As ChildRow) As UltraGridRow
            Dim groupByRow = TryCast(Me, UltraGridGroupByRow)
            If groupByRow Is Nothing OrElse groupByRow.Rows.Count = 0 Then Return Nothing
            Return If(which = ChildRow.First, groupByRow.Rows(0), groupByRow.Rows(groupByRow.Rows.Count - 1))
        End Function
    End Class

    ''' <summary>A group-by row: the rows of one value of the grouped column.</summary>
    Public Class UltraGridGroupByRow
        Inherits UltraGridRow
        Friend Sub New(grid As UltraGridBase, band As UltraGridBand, value As Object)
            MyBase.New(grid, band, value, -1)
            Me.Value = value
        End Sub
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Rows As New List(Of UltraGridRow)
    End Class

    Public Class InitializeGroupByRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridGroupByRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridGroupByRow
    End Class

    Public Class FilterRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow, rowFilteredOut As Boolean)
            Me.Row = row
            Me.RowFilteredOut = rowFilteredOut
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public Property RowFilteredOut As Boolean
    End Class

    Partial Public Class RowsCollection
        ''' <summary>Refreshes the rows (and, with recursive, their child rows: the stand-in's rows have none).</summary>
        Public Sub Refresh(action As RefreshRow, recursive As Boolean)
            Refresh(action)
        End Sub
        ''' <summary>Moves the row to the given place among the rows.</summary>
        Public Sub Move(row As UltraGridRow, newIndex As Integer)
            If Not Items.Contains(row) Then Return
            Items.Remove(row)
            newIndex = Math.Max(0, Math.Min(newIndex, Items.Count))
            Items.Insert(newIndex, row)
            For i = 0 To Items.Count - 1
                Items(i).Index = i
            Next
            If row.Grid IsNot Nothing Then row.Grid.Invalidate()
        End Sub
    End Class

    ''' <summary>The grid's element: one child element a row, each with one child element a visible column's cell.</summary>
    Public Class GridUIElement
        Inherits UIElement
        Private ReadOnly m_Grid As UltraGridBase
        Friend Sub New(grid As UltraGridBase)
            MyBase.New(Nothing, grid)
            m_Grid = grid
        End Sub
        Public Overrides ReadOnly Property ChildElements As List(Of UIElement)
            Get
                Dim list As New List(Of UIElement)
                If m_Grid Is Nothing OrElse m_Grid.DisplayLayout.Bands.Count = 0 Then Return list
                Rect = m_Grid.ClientRectangle
                Dim band = m_Grid.DisplayLayout.Bands(0)
                Dim cols = band.Columns.Where(Function(c) Not c.Hidden).OrderBy(Function(c) c.Header.VisiblePosition).ToList()
                Dim lineHeight = m_Grid.Font.Height + 2
                Dim colWidth = If(cols.Count = 0, 0, Math.Max(1, (m_Grid.Width - 4) \ cols.Count))
                Dim y = 2
                For Each r In m_Grid.Rows
                    Dim rowElement As New UIElement(Me, r) With {.Rect = New Rectangle(0, y, m_Grid.Width, lineHeight)}
                    Dim x = 2
                    For Each c In cols
                        rowElement.ChildElements.Add(New UIElement(rowElement, r.Cells(c)) With {.Rect = New Rectangle(x, y, colWidth, lineHeight)})
                        x += colWidth
                    Next
                    list.Add(rowElement)
                    y += lineHeight
                Next
                Return list
            End Get
        End Property
    End Class

    Partial Public Class UltraGridLayout
        ''' <summary>The element of the whole grid, for hit tests (ElementFromPoint).</summary>
        Public ReadOnly Property UIElement As UIElement
            Get
                Return New GridUIElement(Grid)
            End Get
        End Property
    End Class

    Partial Public Class UltraGrid
        Public Event FilterRow As EventHandler(Of FilterRowEventArgs)
        ''' <summary>A drag begun on the selected rows; a handler starts the drag (DoDragDrop) or cancels it.</summary>
        Public Event SelectionDrag As CancelEventHandler
        ''' <summary>Before a click activates a row's cell (the row's first cell); cancel keeps the active row.</summary>
        Public Event BeforeCellActivate As EventHandler(Of CancelableCellEventArgs)
        Private m_DragStart As Point?

        Protected Overrides Function CanActivate(row As UltraGridRow) As Boolean
            If row.Band Is Nothing OrElse row.Band.Columns.Count = 0 Then Return True
            Dim args As New CancelableCellEventArgs(row.Cells(0))
            RaiseEvent BeforeCellActivate(Me, args)
            Return Not args.Cancel
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            m_DragStart = If(e.Button = MouseButtons.Left, e.Location, CType(Nothing, Point?))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not m_DragStart.HasValue OrElse e.Button <> MouseButtons.Left Then Return
            Dim drag = SystemInformation.DragSize
            If Math.Abs(e.X - m_DragStart.Value.X) > drag.Width OrElse Math.Abs(e.Y - m_DragStart.Value.Y) > drag.Height Then
                m_DragStart = Nothing
                If Selected.Rows.Count > 0 Then RaiseEvent SelectionDrag(Me, New CancelEventArgs())
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_DragStart = Nothing
        End Sub
        Public Event InitializeGroupByRow As EventHandler(Of InitializeGroupByRowEventArgs)
        ''' <summary>Deletes the selected rows from the data source.</summary>
        Public Sub DeleteSelectedRows()
            DeleteSelectedRows(True)
        End Sub
        Public Sub DeleteSelectedRows(displayPrompt As Boolean)
            Dim rows = Selected.Rows.ToArray()
            For Each r In rows
                r.Delete(displayPrompt)
            Next
            Selected.Rows.Clear()
        End Sub
    End Class

End Namespace
