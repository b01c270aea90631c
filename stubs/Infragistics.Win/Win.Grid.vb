' Stand-in for Infragistics.Win.UltraWinGrid of the commercial WinForms control library (UltraGrid,
' UltraCombo and their layout, bands, columns, rows and cells), which can't be had. The grid is a
' plain Control that reads its rows from its DataSource (any list or DataTable/DataView, through
' ListBindingHelper); cells read and write the bound item's properties (a designer-defined unbound
' column's cells hold their own values; a list of plain values has one column, "Value", whose cell is
' the item). Layout settings are kept as values.

Imports System.Collections.ObjectModel

Namespace Infragistics.Win.UltraWinGrid

    Public Enum AutoFitStyle
        None = 0
        ResizeAllColumns
        ExtendLastColumn
    End Enum

    Public Enum CellClickAction
        [Default] = 0
        Edit
        EditAndSelectText
        RowSelect
        CellSelect
    End Enum

    Public Enum HeaderClickAction
        [Default] = 0
        [Select]
        SortSingle
        SortMulti
        ExternalSortSingle
        ExternalSortMulti
    End Enum

    Public Enum ScrollStyle
        [Default] = 0
        Deferred
        Immediate
    End Enum

    Public Enum ScrollBounds
        ScrollToLastItem = 0
        ScrollToFill
    End Enum

    Public Enum ViewStyleBand
        Vertical = 0
        Horizontal
        OutlookGroupBy
    End Enum

    Public Enum ViewStyle
        MultiBand = 0
        SingleBand
    End Enum

    Public Enum Activation
        AllowEdit = 0
        ActivateOnly
        NoEdit
        Disabled
    End Enum

    Public Enum AllowAddNew
        [Default] = 0
        No
        Yes
        TemplateOnTop
        TemplateOnBottom
        FixedAddRowOnTop
        FixedAddRowOnBottom
    End Enum

    Public Enum SortIndicator
        [Default] = 0
        None
        Ascending
        Descending
        Disabled
    End Enum

    Public Enum Scrollbars
        [Default] = 0
        None
        Horizontal
        Vertical
        Both
        Automatic
    End Enum

    Public Enum UltraComboStyle
        DropDown = 0
        DropDownList
    End Enum

    Public Enum SelectType
        [Default] = 0
        None
        [Single]
        Extended
        SingleAutoDrag
        ExtendedAutoDrag
    End Enum

    Public Enum ColumnStyle
        [Default] = 0
        Edit
        EditButton
        CheckBox
        DropDown
        DropDownList
        DropDownValidate
        Button
        DropDownCalendar
        [Date]
        DateWithoutDropDown
        DateWithSpin
        DateTime
        DateTimeWithoutDropDown
        DateTimeWithSpin
        Color
        Currency
        [Double]
        DoubleNonNegative
        DoublePositive
        DoubleWithSpin
        [Integer]
        IntegerNonNegative
        IntegerPositive
        IntegerWithSpin
        IntegerPositiveWithSpin
        Time
        TimeWithSpin
        TimeSpan
        URL
        Image
    End Enum

    Public Enum AllowColSizing
        [Default] = 0
        None
        Free
        Synchronized
    End Enum

    Public Enum AllowColMoving
        [Default] = 0
        NotAllowed
        WithinBand
        WithinGroup
    End Enum

    Public Enum RowSizing
        [Default] = 0
        Fixed
        Free
        Sychronized
        AutoFixed
        AutoFree
    End Enum

    Public Enum ShowExpansionIndicator
        [Default] = 0
        Always
        Never
        CheckOnExpand
        CheckOnDisplay
        CheckOnDisplayAndOnExpand
    End Enum

    Public Enum ButtonDisplayStyle
        OnMouseEnter = 0
        Always
        OnCellActivate
        OnRowActivate
        OnMouseEnterAndCellActivate
    End Enum

    Public Enum FilterUIType
        [Default] = 0
        HeaderIcons
        FilterRow
    End Enum

    Public Enum AllowRowSummaries
        [Default] = 0
        [False]
        [True]
        SingleSummary
        BasedOnDataType
    End Enum

    <Flags>
    Public Enum SummaryDisplayAreas
        [Default] = 0
        None = 1
        Top = 2
        TopFixed = 4
        Bottom = 8
        BottomFixed = 16
        InGroupByRows = 32
    End Enum

    Public Enum ColumnAutoSizeMode
        [Default] = 0
        None
        VisibleRows
        SiblingRowsOnly
        AllRowsInBand
    End Enum

    Public Enum InvalidValueBehavior
        [Default] = 0
        RevertValue
        RetainValueAndFocus
        RevertValueAndRetainFocus
    End Enum

    ''' <summary>Look and behaviour settings that a layout, band or column overrides.</summary>
    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As New Appearance()
        Public Property ActiveRowAppearance As New Appearance()
        Public Property CardAreaAppearance As New Appearance()
        Public Property CellAppearance As New Appearance()
        Public Property GroupByRowAppearance As New Appearance()
        Public Property HeaderAppearance As New Appearance()
        Public Property RowAppearance As New Appearance()
        Public Property RowAlternateAppearance As New Appearance()
        Public Property RowSelectorAppearance As New Appearance()
        Public Property SelectedRowAppearance As New Appearance()
        Public Property SelectedCellAppearance As New Appearance()
        Public Property TemplateAddRowAppearance As New Appearance()
        Public Property AddRowAppearance As New Appearance()
        Public Property FilterRowAppearance As New Appearance()
        Public Property SummaryFooterAppearance As New Appearance()
        Public Property SummaryValueAppearance As New Appearance()
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property AllowColSizing As AllowColSizing
        Public Property AllowColMoving As AllowColMoving
        Public Property AllowRowSummaries As AllowRowSummaries
        Public Property AllowGroupBy As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property BorderStyleHeader As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property CellSpacing As Integer
        Public Property CellMultiLine As DefaultableBoolean
        Public Property ColumnAutoSizeMode As ColumnAutoSizeMode
        Public Property DefaultRowHeight As Integer
        Public Property FilterUIType As FilterUIType
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property MinRowHeight As Integer
        Public Property RowSelectors As DefaultableBoolean
        Public Property RowSizing As RowSizing
        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property SelectTypeRow As SelectType
        Public Property SummaryDisplayArea As SummaryDisplayAreas
        Public Property ExpansionIndicator As ShowExpansionIndicator
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property InvalidValueBehavior As InvalidValueBehavior
        Public Property WrapHeaderText As DefaultableBoolean
    End Class

    Public Class GroupByBox
        Public Property Appearance As New Appearance()
        Public Property BandLabelAppearance As New Appearance()
        Public Property PromptAppearance As New Appearance()
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Hidden As Boolean
        Public Property Prompt As String
    End Class

    ''' <summary>The caption of a band or column.</summary>
    Public Class HeaderBase
        Public Property Caption As String
        Public Property VisiblePosition As Integer
        Public Property Appearance As New Appearance()
        Public Property ToolTipText As String
        Public Property Fixed As Boolean
    End Class

    Public Class ColumnHeader
        Inherits HeaderBase
        Friend Column As UltraGridColumn
    End Class

    ''' <summary>One column of a band: a property of the bound items, by Key.</summary>
    Public Class UltraGridColumn
        Public Sub New(key As String)
            Me.Key = key
            Header.Column = Me
        End Sub
        Public Sub New(key As String, bandIndex As Integer)
            Me.New(key)
        End Sub
        Public Sub New(key As String, bandIndex As Integer, valueListId As Object)
            Me.New(key)
        End Sub
        Public Sub New(key As String, bandIndex As Integer, valueListId As Object, sortIndex As Integer, sortIndicator As SortIndicator, isGroupByColumn As Boolean)
            Me.New(key)
            Me.SortIndicator = sortIndicator
            Me.IsGroupByColumn = isGroupByColumn
        End Sub
        Public Property Key As String
        Public ReadOnly Property Header As New ColumnHeader()
        Public Property Band As UltraGridBand
        Public ReadOnly Property Index As Integer
            Get
                If Band Is Nothing Then Return -1
                Return Band.Columns.IndexOf(Me)
            End Get
        End Property
        Public Property Hidden As Boolean
        Public Property Width As Integer = 100
        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer
        Public Property CellActivation As Activation
        Public Property CellClickAction As CellClickAction
        Public Property CellAppearance As New Appearance()
        Public Property CellButtonAppearance As New Appearance()
        Public Property CellMultiLine As DefaultableBoolean
        Public Property Format As String
        Public Property FormatInfo As IFormatProvider
        Public Property MaskInput As String
        Public Property Nullable As Integer
        Public Property NullText As String
        Public Property SortIndicator As SortIndicator
        Public Property IsGroupByColumn As Boolean
        Public Property Style As ColumnStyle
        Public Property ValueList As Object
        Public Property ButtonDisplayStyle As ButtonDisplayStyle
        Public Property AutoSizeMode As ColumnAutoSizeMode
        Public Property Tag As Object
        Public Property DataType As Type
        Public Property DefaultCellValue As Object
        Public Property MaxLength As Integer
        Public Property TabStop As Boolean = True
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property AllowGroupBy As DefaultableBoolean
        Public Property CharacterCasing As CharacterCasing
        Public Property ExcludeFromColumnChooser As Integer
        Public Sub PerformAutoResize()
        End Sub
        Public Sub PerformAutoResize(mode As PerformAutoSizeType)
        End Sub
    End Class

    Public Enum PerformAutoSizeType
        None = 0
        VisibleRows
        AllRowsInBand
    End Enum

    ''' <summary>Columns of a band, by index or Key.</summary>
    Public Class ColumnsCollection
        Inherits KeyedCollection(Of String, UltraGridColumn)
        Friend Band As UltraGridBand
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Protected Overrides Function GetKeyForItem(item As UltraGridColumn) As String
            Return item.Key
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As UltraGridColumn)
            item.Band = Band
            MyBase.InsertItem(index, item)
        End Sub
        Public Overloads Function Add(key As String) As UltraGridColumn
            If Contains(key) Then Return Me(key)
            Dim c As New UltraGridColumn(key)
            MyBase.Add(c)
            Return c
        End Function
        Public Overloads Function Add(key As String, caption As String) As UltraGridColumn
            Dim c = Add(key)
            c.Header.Caption = caption
            Return c
        End Function
        Public Sub AddRange(columns As Object())
            For Each c In columns
                Dim col = CType(c, UltraGridColumn)
                If Not Contains(col.Key) Then MyBase.Add(col)
            Next
        End Sub
        Public Function Exists(key As String) As Boolean
            Return Contains(key)
        End Function
        Public Sub ClearUnbound()
        End Sub
    End Class

    ''' <summary>One level of the bound data: its columns and settings.</summary>
    Partial Public Class UltraGridBand
        Public Sub New()
            Me.New("", -1)
        End Sub
        Public Sub New(key As String, parentIndex As Integer)
            Me.Key = key
            Columns.Band = Me
        End Sub
        Public Property Key As String
        Public Property Index As Integer
        Public ReadOnly Property Columns As New ColumnsCollection()
        Public ReadOnly Property Header As New HeaderBase()
        Public ReadOnly Property Override As New UltraGridOverride()
        Public Property ColHeadersVisible As Boolean = True
        Public Property Expandable As Boolean = True
        Public Property Hidden As Boolean
        Public Property CardView As Boolean
        Public Property AutoPreviewEnabled As Boolean
        Public Property SortedColumns As New SortedColumnsCollection(Me)
        Public Property Summaries As New SummariesCollection(Me)
        Public Property Layout As UltraGridLayout
    End Class

    Public Class BandsCollection
        Inherits KeyedCollection(Of String, UltraGridBand)
        Protected Overrides Function GetKeyForItem(item As UltraGridBand) As String
            Return If(item.Key, "")
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As UltraGridBand)
            item.Index = index
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>Bands that the designer laid out; Add puts them in the layout's Bands.</summary>
    Public Class BandsSerializer
        Private ReadOnly m_Layout As UltraGridLayout
        Friend Sub New(layout As UltraGridLayout)
            m_Layout = layout
        End Sub
        Public Sub Add(band As UltraGridBand)
            If band.Key <> "" AndAlso m_Layout.m_Bands.Contains(band.Key) Then Return
            band.Layout = m_Layout
            m_Layout.m_Bands.Add(band)
        End Sub
    End Class

    ''' <summary>The layout of a grid: bands, overrides and look.</summary>
    Partial Public Class UltraGridLayout
        Public Sub New()
            BandsSerializer = New BandsSerializer(Me)
        End Sub
        Friend ReadOnly m_Bands As New BandsCollection()
        ''' <summary>The bands; asked for while the designer initialises the grid, after it was given a source, the grid binds first (a form's own code reads band 0 there).</summary>
        Public ReadOnly Property Bands As BandsCollection
            Get
                If Grid IsNot Nothing Then Grid.BindDeferred()
                Return m_Bands
            End Get
        End Property
        Public ReadOnly Property BandsSerializer As BandsSerializer
        Public ReadOnly Property Override As New UltraGridOverride()
        Public ReadOnly Property GroupByBox As New GroupByBox()
        Public ReadOnly Property ValueLists As New ValueListsCollection()
        Public ReadOnly Property Appearances As New AppearancesCollection()
        Public Property Appearance As New Appearance()
        Public Property AutoFitStyle As AutoFitStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property CaptionAppearance As New Appearance()
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property MaxBandDepth As Integer = 100
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property Scrollbars As Scrollbars
        Public Property ViewStyle As ViewStyle
        Public Property ViewStyleBand As ViewStyleBand
        Public Property InterBandSpacing As Integer
        Public Property TabNavigation As Integer
        Public Property EmptyRowSettings As New Object()
        Friend Function BandFor(index As Integer) As UltraGridBand
            While m_Bands.Count <= index
                m_Bands.Add(New UltraGridBand("", -1) With {.Layout = Me})
            End While
            Return m_Bands(index)
        End Function
    End Class

    ''' <summary>A cell: the value of one column's property on one row's item.</summary>
    Public Class UltraGridCell
        Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
            Me.Row = row
            Me.Column = column
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property Column As UltraGridColumn
        Public Property Activation As Activation
        Public Property Appearance As New Appearance()
        Public Property ButtonAppearance As New Appearance()
        Public Property Hidden As Boolean
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property ValueList As Object
        Public Property Style As ColumnStyle
        Public Property Selected As Boolean
        Public Property Value As Object
            Get
                Return Row.GetCellValue(Column)
            End Get
            Set(value As Object)
                Row.SetCellValue(Column, value)
            End Set
        End Property
        Public ReadOnly Property Text As String
            Get
                Dim v = Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
                If Column.Format <> "" AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Column.Format, Nothing)
                Return v.ToString()
            End Get
        End Property
        Public ReadOnly Property OriginalValue As Object
            Get
                Return Value
            End Get
        End Property
        Public Sub Activate()
            Row.Activate()
            If Row.Grid IsNot Nothing Then Row.Grid.ActivatedCell = Me
        End Sub
    End Class

    Public Class CellsCollection
        Implements IEnumerable(Of UltraGridCell)
        Private ReadOnly m_Row As UltraGridRow
        Private ReadOnly m_Cells As New Dictionary(Of UltraGridColumn, UltraGridCell)
        Friend Sub New(row As UltraGridRow)
            m_Row = row
        End Sub
        Default Public ReadOnly Property Item(column As UltraGridColumn) As UltraGridCell
            Get
                Dim c As UltraGridCell = Nothing
                If Not m_Cells.TryGetValue(column, c) Then
                    c = New UltraGridCell(m_Row, column)
                    m_Cells(column) = c
                End If
                Return c
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
            Get
                Return Item(m_Row.Band.Columns(index))
            End Get
        End Property
        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                Return Item(m_Row.Band.Columns(key))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Row.Band.Columns.Count
            End Get
        End Property
        Public Function Exists(key As String) As Boolean
            Return m_Row.Band.Columns.Contains(key)
        End Function
        Public Function GetEnumerator() As IEnumerator(Of UltraGridCell) Implements IEnumerable(Of UltraGridCell).GetEnumerator
            Return m_Row.Band.Columns.Select(Function(c) Item(c)).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A row: one item of the bound list.</summary>
    Public Class UltraGridRow
        Private m_Cells As CellsCollection
        ''' <summary>The values the cells edited since the last update held before, by column.</summary>
        Private ReadOnly m_Originals As New Dictionary(Of UltraGridColumn, Object)
        Friend Sub New(grid As UltraGridBase, band As UltraGridBand, listObject As Object, listIndex As Integer)
            Me.Grid = grid
            Me.Band = band
            Me.ListObject = listObject
            Me.ListIndex = listIndex
        End Sub
        Friend ReadOnly Grid As UltraGridBase
        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property ListObject As Object
        Public ReadOnly Property ListIndex As Integer
        Public Property Index As Integer
        Public Property Hidden As Boolean
        Public Property Selected As Boolean
        Public Property Expanded As Boolean
        Public Property Tag As Object
        Public Property Activation As Activation
        Public Property Appearance As New Appearance()
        Public Property CellAppearance As New Appearance()
        Public Property RowSelectorAppearance As New Appearance()
        Public Property Height As Integer
        Public Property Description As String
        Public ReadOnly Property ParentRow As UltraGridRow
        Public ReadOnly Property IsDataRow As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsGroupByRow As Boolean
            Get
                Return TypeOf Me Is UltraGridGroupByRow
            End Get
        End Property
        Public ReadOnly Property IsAddRow As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsFilteredOut As Boolean
            Get
                Return Band IsNot Nothing AndAlso Not Band.ColumnFilters.RowMeetsCriteria(Me)
            End Get
        End Property
        Public ReadOnly Property IsActiveRow As Boolean
            Get
                Return Grid IsNot Nothing AndAlso Grid.ActiveRow Is Me
            End Get
        End Property
        Public ReadOnly Property VisibleIndex As Integer
            Get
                Return Index
            End Get
        End Property
        Public ReadOnly Property HasChild As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property Cells As CellsCollection
            Get
                If m_Cells Is Nothing Then m_Cells = New CellsCollection(Me)
                Return m_Cells
            End Get
        End Property
        Public Sub Activate()
            If Grid IsNot Nothing Then Grid.ActiveRow = Me
        End Sub
        Public Function Update() As Boolean
            m_Originals.Clear()
            Return True
        End Function
        Public Sub Refresh()
        End Sub
        Public Sub Refresh(action As RefreshRow)
        End Sub
        Public Function Delete() As Boolean
            Return Delete(True)
        End Function
        Public Function Delete(displayPrompt As Boolean) As Boolean
            If Grid Is Nothing Then Return False
            Return Grid.DeleteRow(Me)
        End Function
        Public Sub ExpandAll()
            Expanded = True
        End Sub
        Public Sub CollapseAll()
            Expanded = False
        End Sub

        ''' <summary>The values of the cells of unbound columns (no property of the item), by column.</summary>
        Private ReadOnly m_Unbound As New Dictionary(Of UltraGridColumn, Object)

        Friend Function GetCellValue(column As UltraGridColumn) As Object
            Dim pd = FindProperty(column.Key)
            If pd Is Nothing AndAlso column.Key = "Value" AndAlso column.DataType Is ListObject?.GetType Then Return ListObject
            If pd Is Nothing Then Return If(m_Unbound.ContainsKey(column), m_Unbound(column), Nothing)
            Return pd.GetValue(ListObject)
        End Function

        Friend Sub SetCellValue(column As UltraGridColumn, value As Object)
            Dim pd = FindProperty(column.Key)
            If pd Is Nothing Then
                m_Unbound(column) = value
                If Grid IsNot Nothing Then Grid.RaiseAfterCellUpdate(Cells(column))
                Return
            End If
            If value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso Not pd.PropertyType.IsInstanceOfType(value) Then
                Dim t = If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
                value = Convert.ChangeType(value, t)
            End If
            If Not m_Originals.ContainsKey(column) Then m_Originals(column) = pd.GetValue(ListObject)
            pd.SetValue(ListObject, value)
            If Grid IsNot Nothing Then Grid.RaiseAfterCellUpdate(Cells(column))
        End Sub

        Private Function FindProperty(key As String) As PropertyDescriptor
            If ListObject Is Nothing Then Return Nothing
            Return TypeDescriptor.GetProperties(ListObject).Find(key, True)
        End Function
    End Class

    Public Enum RefreshRow
        FireInitializeRow = 0
        RefreshDisplay
        ReloadData
    End Enum

    Public Class RowEnumerator
        Implements IEnumerator(Of UltraGridRow)
        Private ReadOnly m_Rows As IList(Of UltraGridRow)
        Private m_Index As Integer = -1
        Friend Sub New(rows As IList(Of UltraGridRow))
            m_Rows = rows
        End Sub
        Public ReadOnly Property Current As UltraGridRow Implements IEnumerator(Of UltraGridRow).Current
            Get
                Return m_Rows(m_Index)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            m_Index += 1
            Return m_Index < m_Rows.Count
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            m_Index = -1
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class RowScrollRegion
        Public Property FirstRow As UltraGridRow
        Public Sub ScrollRowIntoView(row As UltraGridRow)
            FirstRow = row
        End Sub
    End Class

    ''' <summary>The rows of a grid in list order.</summary>
    Public Class RowsCollection
        Inherits ReadOnlyCollection(Of UltraGridRow)
        Friend Sub New(rows As IList(Of UltraGridRow))
            MyBase.New(rows)
        End Sub
        Public ReadOnly Property VisibleRowCount As Integer
            Get
                Return Me.Where(Function(r) Not r.Hidden).Count()
            End Get
        End Property
        Public ReadOnly Property FilteredInRowCount As Integer
            Get
                Return Count
            End Get
        End Property
        Public Shadows Function GetEnumerator() As RowEnumerator
            Return New RowEnumerator(Items)
        End Function
        Public Function GetRowWithListIndex(listIndex As Integer) As UltraGridRow
            Return Me.FirstOrDefault(Function(r) r.ListIndex = listIndex)
        End Function
        Public Function GetFilteredInNonGroupByRows() As UltraGridRow()
            Return Me.ToArray()
        End Function
        Public Function GetAllNonGroupByRows() As UltraGridRow()
            Return Me.ToArray()
        End Function
        Public Sub ExpandAll(recursive As Boolean)
        End Sub
        Public Sub CollapseAll(recursive As Boolean)
        End Sub
        Public Sub Refresh(action As RefreshRow)
        End Sub
    End Class

    Public Class SelectedRowsCollection
        Inherits Collection(Of UltraGridRow)
        Public Sub AddRange(rows As UltraGridRow())
            For Each r In rows
                If Not Contains(r) Then Add(r)
            Next
        End Sub
    End Class

    Public Class Selected
        Public ReadOnly Property Rows As New SelectedRowsCollection()
        Public ReadOnly Property Cells As New Collection(Of UltraGridCell)
        Public ReadOnly Property Columns As New Collection(Of UltraGridColumn)
    End Class

#Region "Event arguments"
    Public Class RowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class CancelableRowEventArgs
        Inherits CancelEventArgs
        Public Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow, reInitialize As Boolean)
            Me.Row = row
            Me.ReInitialize = reInitialize
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property ReInitialize As Boolean
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Public Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class DoubleClickRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class DoubleClickCellEventArgs
        Inherits EventArgs
        Public Sub New(cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Public Sub New(cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Delegate Sub CellEventHandler(sender As Object, e As CellEventArgs)

    Public Class ClickCellEventArgs
        Inherits CellEventArgs
        Public Sub New(cell As UltraGridCell)
            MyBase.New(cell)
        End Sub
    End Class

    Public Class CancelableCellEventArgs
        Inherits CancelEventArgs
        Public Sub New(cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Class BeforeCellUpdateEventArgs
        Inherits CancelEventArgs
        Public Sub New(cell As UltraGridCell, newValue As Object)
            Me.Cell = cell
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
        Public ReadOnly Property NewValue As Object
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs
        Public Sub New(type As Type)
            Me.Type = type
        End Sub
        Public ReadOnly Property Type As Type
    End Class

    Public Class BeforeSelectChangeEventArgs
        Inherits CancelEventArgs
        Public Sub New(type As Type, newSelections As Selected)
            Me.Type = type
            Me.NewSelections = newSelections
        End Sub
        Public ReadOnly Property Type As Type
        Public ReadOnly Property NewSelections As Selected
    End Class

    Public Class BeforeRowsDeletedEventArgs
        Inherits CancelEventArgs
        Public Sub New(rows As UltraGridRow(), displayPromptMsg As Boolean)
            Me.Rows = rows
            Me.DisplayPromptMsg = displayPromptMsg
        End Sub
        Public ReadOnly Property Rows As UltraGridRow()
        Public Property DisplayPromptMsg As Boolean
    End Class

    Public Class ErrorEventArgs
        Inherits CancelEventArgs
        Public Sub New(errorText As String, exception As Exception)
            Me.ErrorText = errorText
            Me.Exception = exception
        End Sub
        Public Property ErrorText As String
        Public ReadOnly Property Exception As Exception
        Public ReadOnly Property ErrorType As Integer
    End Class
#End Region

    ''' <summary>What the grid and the grid combos share: data binding, layout, rows and events.</summary>
    Public MustInherit Class UltraGridBase
        Inherits Control
        Implements ISupportInitialize
        ''' <summary>
        ''' While the designer initialises the grid, it binds once, at EndInit, to the source and
        ''' member it was given; to a source still being initialised (a BindingSource), once that
        ''' source is; or at once, when its bands are asked for (BindDeferred).
        ''' </summary>
        Private m_Initialising As Boolean
        Private m_BindDeferred As Boolean
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initialising = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initialising = False
            Dim Source = TryCast(m_DataSource, ISupportInitializeNotification)
            If Source IsNot Nothing AndAlso Not Source.IsInitialized Then
                AddHandler Source.Initialized, AddressOf DataSourceInitialized
            Else
                BindDeferred()
            End If
        End Sub
        ''' <summary>Binds now what waits for EndInit, once it has a source that is initialised.</summary>
        Friend Sub BindDeferred()
            Dim Source = TryCast(m_DataSource, ISupportInitializeNotification)
            If Not m_BindDeferred OrElse m_DataSource Is Nothing OrElse (Source IsNot Nothing AndAlso Not Source.IsInitialized) Then Return
            DataBind()
        End Sub
        Private Sub DataSourceInitialized(sender As Object, e As EventArgs)
            RemoveHandler CType(sender, ISupportInitializeNotification).Initialized, AddressOf DataSourceInitialized
            If sender Is m_DataSource Then BindDeferred()
        End Sub
        Private m_DataSource As Object
        Private m_DataMember As String = ""
        Private m_Rows As New List(Of UltraGridRow)
        Private m_RowsView As RowsCollection
        Private m_ActiveRow As UltraGridRow
        Private m_BoundList As IBindingList
        Private m_Layout As New UltraGridLayout()

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event AfterCellUpdate As EventHandler(Of CellEventArgs)
        Public Event AfterRowActivate As EventHandler

        Public Sub New()
            m_RowsView = New RowsCollection(m_Rows)
            m_Layout.Grid = Me
        End Sub

        Public Property DisplayLayout As UltraGridLayout
            Get
                Return m_Layout
            End Get
            Set(value As UltraGridLayout)
                m_Layout = value
                m_Layout.Grid = Me
            End Set
        End Property
        Public Property UseAppStyling As Boolean = True
        Public ReadOnly Property ActiveRowScrollRegion As New RowScrollRegion()
        Public Property UpdateMode As Integer
        Public Property SyncWithCurrencyManager As Boolean = True

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return m_RowsView
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                If m_Initialising Then m_BindDeferred = True Else DataBind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return m_DataMember
            End Get
            Set(value As String)
                m_DataMember = If(value, "")
                If m_Initialising Then m_BindDeferred = True Else DataBind()
            End Set
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            m_DataSource = dataSource
            Me.DataMember = dataMember
        End Sub

        Public Overridable Property ActiveRow As UltraGridRow
            Get
                Return m_ActiveRow
            End Get
            Set(value As UltraGridRow)
                If m_ActiveRow Is value Then Return
                m_ActiveRow = value
                OnActiveRowChanged()
                RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnActiveRowChanged()
        End Sub

        ''' <summary>The cell last activated (UltraGridCell.Activate); the active cell while its row is the active row.</summary>
        Friend Property ActivatedCell As UltraGridCell

        ''' <summary>Reads the rows anew from the data source and lays its properties out as band 0's columns.</summary>
        Public Sub DataBind()
            m_BindDeferred = False
            If m_BoundList IsNot Nothing Then RemoveHandler m_BoundList.ListChanged, AddressOf BoundListChanged
            m_BoundList = Nothing
            m_Rows.Clear()
            m_ActiveRow = Nothing
            If m_DataSource Is Nothing Then
                Invalidate()
                Return
            End If
            Dim list = ListBindingHelper.GetList(m_DataSource, m_DataMember)
            Dim band = m_Layout.BandFor(0)
            Dim ItemType = ListBindingHelper.GetListItemType(list)
            Dim Plain = ItemType IsNot Nothing AndAlso (ItemType.IsPrimitive OrElse {GetType(String), GetType(Date), GetType(Decimal)}.Contains(ItemType))
            If Plain Then band.Columns.Add("Value").DataType = ItemType
            ' The bound list's item properties (Mono lacks the overload with a data member).
            For Each pd As PropertyDescriptor In If(Plain, New PropertyDescriptorCollection(Nothing), ListBindingHelper.GetListItemProperties(list))
                If Not GetType(IList).IsAssignableFrom(pd.PropertyType) OrElse pd.PropertyType Is GetType(String) OrElse pd.PropertyType Is GetType(Byte()) Then
                    Dim col = band.Columns.Add(pd.Name)
                    If col.DataType Is Nothing Then col.DataType = pd.PropertyType
                    If col.Header.Caption Is Nothing Then col.Header.Caption = pd.DisplayName
                End If
            Next
            Dim items = TryCast(list, IEnumerable)
            If items IsNot Nothing AndAlso Not TypeOf list Is String Then
                Dim i = 0
                For Each o In items
                    m_Rows.Add(New UltraGridRow(Me, band, o, i) With {.Index = i})
                    i += 1
                Next
            End If
            m_BoundList = TryCast(list, IBindingList)
            If m_BoundList IsNot Nothing Then AddHandler m_BoundList.ListChanged, AddressOf BoundListChanged
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(m_Layout))
            For Each r In m_Rows
                RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(r, False))
            Next
            Invalidate()
        End Sub

        Private Sub BoundListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then Return
            Dim activeObject = If(m_ActiveRow Is Nothing, Nothing, m_ActiveRow.ListObject)
            DataBind()
            If activeObject IsNot Nothing Then m_ActiveRow = m_Rows.FirstOrDefault(Function(r) Object.Equals(r.ListObject, activeObject))
        End Sub

        Friend Function DeleteRow(row As UltraGridRow) As Boolean
            Dim list = TryCast(ListBindingHelper.GetList(m_DataSource, m_DataMember), IList)
            If list Is Nothing OrElse list.IsReadOnly OrElse list.IsFixedSize Then Return False
            list.Remove(row.ListObject)
            If m_BoundList Is Nothing Then DataBind()
            Return True
        End Function

        Friend Sub RaiseAfterCellUpdate(cell As UltraGridCell)
            RaiseEvent AfterCellUpdate(Me, New CellEventArgs(cell))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' A plain list of the rows: one line per row, the visible columns separated by tabs.
            Dim y = 2
            Dim band = If(m_Layout.Bands.Count > 0, m_Layout.Bands(0), Nothing)
            If band Is Nothing Then Return
            Dim cols = band.Columns.Where(Function(c) Not c.Hidden).OrderBy(Function(c) c.Header.VisiblePosition).ToList()
            For Each r In m_Rows
                If y > Height Then Exit For
                Dim line = String.Join(vbTab, cols.Select(Function(c) r.Cells(c).Text))
                Using b As New SolidBrush(If(r Is m_ActiveRow, SystemColors.Highlight, ForeColor))
                    e.Graphics.DrawString(line, Font, b, 2, y)
                End Using
                y += Font.Height + 2
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim i = (e.Y - 2) \ (Font.Height + 2)
            If i >= 0 AndAlso i < m_Rows.Count AndAlso CanActivate(m_Rows(i)) Then ActiveRow = m_Rows(i)
            Invalidate()
        End Sub

        ''' <summary>Whether a click may make the row active.</summary>
        Protected Overridable Function CanActivate(row As UltraGridRow) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>The grid.</summary>
    Public Class UltraGrid
        Inherits UltraGridBase
        Private ReadOnly m_Selected As New Selected()
        Public Event DoubleClickRow As EventHandler(Of DoubleClickRowEventArgs)
        Public Event DoubleClickCell As EventHandler(Of DoubleClickCellEventArgs)
        Public Event AfterSelectChange As EventHandler(Of AfterSelectChangeEventArgs)
        Public Event BeforeSelectChange As EventHandler(Of BeforeSelectChangeEventArgs)
        Public Event AfterRowUpdate As EventHandler(Of RowEventArgs)
        Public Event BeforeRowUpdate As EventHandler(Of CancelableRowEventArgs)
        Public Event BeforeCellUpdate As EventHandler(Of BeforeCellUpdateEventArgs)
        Public Event ClickCellButton As EventHandler(Of CellEventArgs)
        Public Event ClickCell As EventHandler(Of ClickCellEventArgs)
        Public Event CellChange As CellEventHandler
        Public Event AfterRowsDeleted As EventHandler
        Public Event BeforeRowsDeleted As EventHandler(Of BeforeRowsDeletedEventArgs)
        Public Event AfterRowInsert As EventHandler(Of RowEventArgs)
        Public Event BeforeRowActivate As EventHandler(Of RowEventArgs)
        Public Event [Error] As EventHandler(Of ErrorEventArgs)

        Public ReadOnly Property Selected As Selected
            Get
                Return m_Selected
            End Get
        End Property

        Protected Overrides Sub OnActiveRowChanged()
            m_Selected.Rows.Clear()
            If ActiveRow IsNot Nothing Then m_Selected.Rows.Add(ActiveRow)
            RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs(GetType(UltraGridRow)))
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If ActiveRow IsNot Nothing Then RaiseEvent DoubleClickRow(Me, New DoubleClickRowEventArgs(ActiveRow))
        End Sub

        ''' <summary>Ends editing and commits the active row.</summary>
        Public Sub UpdateData()
            EndEdit(True)
            If ActiveRow IsNot Nothing Then RaiseEvent AfterRowUpdate(Me, New RowEventArgs(ActiveRow))
        End Sub

        Private m_Editor As TextBox
        Private m_EditCell As UltraGridCell

        ''' <summary>
        ''' EnterEditMode opens a text box over the active cell's row holding the cell's text; Enter,
        ''' leaving it or ExitEditMode writes the text to the cell, Escape closes it unchanged. Any
        ''' other action is not performed (False).
        ''' </summary>
        Public Function PerformAction(action As UltraGridAction) As Boolean
            Select Case action
                Case UltraGridAction.EnterEditMode
                    If m_Editor IsNot Nothing Then Return True
                    Dim cell = ActiveCell
                    If cell Is Nothing Then Return False
                    m_EditCell = cell
                    Dim lineHeight = Font.Height + 2
                    m_Editor = New TextBox With {.Text = cell.Text,
                                                 .Bounds = New Rectangle(0, 2 + Rows.IndexOf(cell.Row) * lineHeight, Width, lineHeight)}
                    AddHandler m_Editor.KeyDown, AddressOf EditorKeyDown
                    AddHandler m_Editor.Leave, AddressOf EditorLeave
                    Controls.Add(m_Editor)
                    m_Editor.Focus()
                    m_Editor.SelectAll()
                    Return True
                Case UltraGridAction.ExitEditMode
                    Return EndEdit(True)
            End Select
            Return False
        End Function
        Public Function PerformAction(action As UltraGridAction, shift As Boolean, ctrl As Boolean) As Boolean
            Return PerformAction(action)
        End Function

        Private Function EndEdit(commit As Boolean) As Boolean
            If m_Editor Is Nothing Then Return False
            Dim editor = m_Editor
            Dim cell = m_EditCell
            Dim newText = editor.Text
            m_Editor = Nothing
            m_EditCell = Nothing
            RemoveHandler editor.Leave, AddressOf EditorLeave
            Controls.Remove(editor)
            editor.Dispose()
            If commit AndAlso newText <> cell.Text Then cell.Value = newText
            Invalidate()
            Return True
        End Function

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                EndEdit(e.KeyCode = Keys.Enter)
            End If
        End Sub

        Private Sub EditorLeave(sender As Object, e As EventArgs)
            EndEdit(True)
        End Sub
    End Class

    Public Enum UltraGridAction
        ExitEditMode = 0
        EnterEditMode
        NextRow
        PrevRow
        FirstRowInGrid
        LastRowInGrid
        CommitRow
        UndoCell
        UndoRow
        DeleteRows
        ToggleCellSel
        ActivateCell
        NextCell
        PrevCell
        ToggleDropdown
    End Enum

    ''' <summary>Shared by the grid combo and the grid drop-down: a row list to pick from.</summary>
    Public MustInherit Class UltraDropDownBase
        Inherits UltraGridBase
        Private m_SelectedRow As UltraGridRow
        Private m_PendingValue As Object
        Public Event RowSelected As EventHandler(Of RowSelectedEventArgs)
        Public Property ValueMember As String
        Public Property DisplayMember As String
        Public Property NullText As String
        Public Property DropDownWidth As Integer
        Public Property MaxDropDownItems As Integer = 8
        Public ReadOnly Property CheckedListSettings As New CheckedListSettings()

        Public Overridable Property SelectedRow As UltraGridRow
            Get
                Return m_SelectedRow
            End Get
            Set(value As UltraGridRow)
                If m_SelectedRow Is value Then Return
                m_SelectedRow = value
                ActiveRow = value
                RefreshText()
                RaiseEvent RowSelected(Me, New RowSelectedEventArgs(value))
                OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnValueChanged(e As EventArgs)
        End Sub

        ''' <summary>The selected row's ValueMember cell, or Nothing.</summary>
        Public Property Value As Object
            Get
                If m_SelectedRow Is Nothing Then Return m_PendingValue
                If String.IsNullOrEmpty(ValueMember) Then Return m_SelectedRow.ListObject
                Return m_SelectedRow.Cells(ValueMember).Value
            End Get
            Set(value As Object)
                m_PendingValue = value
                SelectedRow = FindRow(ValueMember, value)
                If m_SelectedRow IsNot Nothing Then m_PendingValue = Nothing
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                If m_SelectedRow IsNot Nothing AndAlso Not String.IsNullOrEmpty(DisplayMember) Then Return m_SelectedRow.Cells(DisplayMember).Text
                ' A list of plain strings shows the strings themselves.
                If m_SelectedRow IsNot Nothing AndAlso TypeOf m_SelectedRow.ListObject Is String Then Return CStr(m_SelectedRow.ListObject)
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Private Sub RefreshText()
            If m_SelectedRow IsNot Nothing AndAlso Not String.IsNullOrEmpty(DisplayMember) Then MyBase.Text = m_SelectedRow.Cells(DisplayMember).Text
        End Sub

        Protected Function FindRow(member As String, value As Object) As UltraGridRow
            If value Is Nothing Then Return Nothing
            For Each r In Rows
                Dim v = If(String.IsNullOrEmpty(member), r.ListObject, r.Cells(member).Value)
                If Object.Equals(v, value) OrElse (v IsNot Nothing AndAlso v.ToString() = value.ToString()) Then Return r
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnActiveRowChanged()
            If ActiveRow IsNot Nothing Then SelectedRow = ActiveRow
        End Sub
    End Class

    Public Class CheckedListSettings
        Public Property CheckStateMember As String
        Public Property EditorValueSource As Integer
        Public Property ItemCheckArea As Integer
        Public Property ListSeparator As String = ", "
    End Class

    Public Class RowSelectedEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    ''' <summary>A combo whose list is a grid.</summary>
    Public Class UltraCombo
        Inherits UltraDropDownBase
        Public Event ValueChanged As EventHandler
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property AlwaysInEditMode As Boolean
        Public Property CharacterCasing As CharacterCasing
        Public Property LimitToList As Boolean
        Public Property DropDownStyle As UltraComboStyle
        Public Property AutoEdit As Boolean = True
        Public Property Appearance As New Appearance()
        Public Property [ReadOnly] As Boolean
        Public ReadOnly Property IsItemInList As Boolean
            Get
                Return SelectedRow IsNot Nothing
            End Get
        End Property
        Protected Overrides Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    ''' <summary>A drop-down list for grid cells.</summary>
    Public Class UltraDropDown
        Inherits UltraDropDownBase
    End Class

End Namespace
