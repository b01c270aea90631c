' Stand-in for more of Infragistics.Win.UltraWinTree of the commercial WinForms control library (the
' tree's column settings and node cells, sorting by a comparer, label editing, selection types),
' which can't be had; members the report designer's trees (046) call. A node's cells are kept by
' column, and the node shows its cells' values in column order as its text.

Namespace Infragistics.Win.UltraWinTree

    Public Enum ViewStyle
        [Default] = 0
        Standard
        OutlookExpress
        Grid
        FreeForm
    End Enum

    Public Enum SelectType
        [Default] = 0
        None
        [Single]
        Extended
        SingleAutoDrag
        ExtendedAutoDrag
    End Enum

    Public Enum AllowCellEdit
        [Default] = 0
        Disabled
        [ReadOnly]
        Full
        Edit
    End Enum

    Public Enum LayoutSizing
        [Default] = 0
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum NodeLayoutLabelPosition
        [Default] = 0
        None
        Top
        Bottom
        Left
        Right
        LabelOnly
    End Enum

    Public Enum AutoFitColumns
        [Default] = 0
        None
        ResizeAllColumns
        ExtendLastColumn
    End Enum

    Public Enum SortType
        [Default] = 0
        None
        Ascending
        Descending
    End Enum

    Public Class NodeColumnLayoutInfo
        Public Property PreferredCellSize As Size
    End Class

    Public Class UltraTreeNodeColumn
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As String
        Public Property DataType As Type
        Public Property AllowCellEdit As AllowCellEdit
        Public Property SortType As SortType
        Public ReadOnly Property LayoutInfo As New NodeColumnLayoutInfo()
        Public Property ColumnSet As UltraTreeColumnSet
    End Class

    Public Class UltraTreeNodeColumnsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraTreeNodeColumn)
        Private ReadOnly m_ColumnSet As UltraTreeColumnSet

        Public Sub New(columnSet As UltraTreeColumnSet)
            m_ColumnSet = columnSet
        End Sub

        Public Overloads Function Add(key As String) As UltraTreeNodeColumn
            Dim c As New UltraTreeNodeColumn(key) With {.ColumnSet = m_ColumnSet}
            Add(c)
            Return c
        End Function
    End Class

    Public Class UltraTreeColumnSet
        Public Sub New()
            Columns = New UltraTreeNodeColumnsCollection(Me)
        End Sub
        Public ReadOnly Property Columns As UltraTreeNodeColumnsCollection
    End Class

    Public Class UltraTreeColumnSettings
        Public ReadOnly Property RootColumnSet As New UltraTreeColumnSet()
        Public Property AllowCellEdit As AllowCellEdit
        Public Property AllowCellSizing As LayoutSizing
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property CellAppearance As New Appearance()
        Public Property LabelPosition As NodeLayoutLabelPosition
        Public Property AutoFitColumns As AutoFitColumns
    End Class

    Partial Public Class NodeOverride
        Public Property SortComparer As IComparer
    End Class

    Partial Public Class SelectedNodesCollection
        ''' <summary>Deselects the nodes.</summary>
        Public Sub Clear()
            For Each n In Me
                If n.TreeView IsNot Nothing AndAlso n.TreeView.SelectedNode Is n Then n.TreeView.SelectedNode = Nothing
            Next
        End Sub
    End Class

    Partial Public Class UltraTreeNode
        Private ReadOnly m_Cells As New Dictionary(Of UltraTreeNodeColumn, Object)

        ''' <summary>Keeps the cell's value and shows the node's cells in column order as its text.</summary>
        Public Sub SetCellValue(column As UltraTreeNodeColumn, value As Object)
            m_Cells(column) = value
            Dim parts As New List(Of String)
            If column.ColumnSet IsNot Nothing Then
                For Each c In column.ColumnSet.Columns
                    If m_Cells.ContainsKey(c) Then parts.Add(Convert.ToString(m_Cells(c)))
                Next
            Else
                parts.Add(Convert.ToString(value))
            End If
            Text = String.Join("  ", parts)
        End Sub

        Public Function GetCellValue(column As UltraTreeNodeColumn) As Object
            Dim v As Object = Nothing
            m_Cells.TryGetValue(column, v)
            Return v
        End Function
    End Class

    Partial Public Class UltraTree
        Public Shadows Event BeforeLabelEdit As EventHandler(Of CancelableNodeEventArgs)
        ''' <summary>Raised when the user starts dragging the selected nodes (the node dragged is selected first).</summary>
        Public Event SelectionDragStart As EventHandler

        Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            If TypeOf e.Item Is UltraTreeNode Then SelectedNode = CType(e.Item, TreeNode)
            RaiseEvent SelectionDragStart(Me, EventArgs.Empty)
        End Sub
        Public Shadows Event AfterLabelEdit As EventHandler(Of NodeEventArgs)

        Public ReadOnly Property ColumnSettings As New UltraTreeColumnSettings()

        ''' <summary>Sorts the nodes again with Override.SortComparer (by text where none is set).</summary>
        Public Sub RefreshSort()
            If Override.SortComparer IsNot Nothing Then TreeViewNodeSorter = Override.SortComparer
            Sort()
        End Sub

        Protected Overrides Sub OnBeforeLabelEdit(e As NodeLabelEditEventArgs)
            MyBase.OnBeforeLabelEdit(e)
            If TypeOf e.Node Is UltraTreeNode Then
                Dim args As New CancelableNodeEventArgs(CType(e.Node, UltraTreeNode))
                RaiseEvent BeforeLabelEdit(Me, args)
                e.CancelEdit = args.Cancel
            End If
        End Sub

        Protected Overrides Sub OnAfterLabelEdit(e As NodeLabelEditEventArgs)
            MyBase.OnAfterLabelEdit(e)
            If TypeOf e.Node Is UltraTreeNode AndAlso Not e.CancelEdit AndAlso e.Label IsNot Nothing Then
                e.Node.Text = e.Label
                e.CancelEdit = True
                RaiseEvent AfterLabelEdit(Me, New NodeEventArgs(CType(e.Node, UltraTreeNode)))
            End If
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTree

    Public Enum HideExpansionIndicators
        None = 0
        All
        ForChildlessNodes
    End Enum

    ''' <summary>The settings a tree gives all its nodes (the library's name for the node override).</summary>
    Public Class Override
        Inherits NodeOverride
        Public Property LabelEdit As DefaultableBoolean
    End Class

    Partial Public Class UltraTree
        Private m_HideExpansionIndicators As HideExpansionIndicators
        ''' <summary>All hides the plus and minus of every node.</summary>
        Public Property HideExpansionIndicators As HideExpansionIndicators
            Get
                Return m_HideExpansionIndicators
            End Get
            Set(value As HideExpansionIndicators)
                m_HideExpansionIndicators = value
                ShowPlusMinus = (value <> HideExpansionIndicators.All)
            End Set
        End Property
    End Class

End Namespace
