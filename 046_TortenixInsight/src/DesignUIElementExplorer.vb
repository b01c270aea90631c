''' <summary>
''' Mirrors the report's element hierarchy in a two-column tree of type and name, and reports which
''' element the user picks. Each tree node stores its ReportElement in Tag. FindNode locates a node
''' by comparing those Tags by reference, and the lookup, add-under-element and remove methods all
''' build on it. Adding with no parent node resets the tree and creates the root Report node, so
''' that call must come before any other add or lookup. Selecting a single tagged node raises
''' UIElementSelected with its element.
''' </summary>
Public Class DesignUIElementExplorer

    Public Event UIElementSelected(ByVal sender As Object, ByVal e As DesignUIElementExplorer_ReportItemSelected_EventArgs)


    Protected Friend ReadOnly Property Design As InsightReport
        Get
            Return m_Design
        End Get
    End Property

    Private m_Design As InsightReport
    Private colName As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn
    Private colType As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn

    Public Function AddNode(ByVal ReportElement As ReportElement, ByVal ParentReportElement As ReportElement, ByVal NodeType As String) As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        ' Searches below the root node for the node tagged with the parent element; if none is
        ' found, nothing is added and Nothing is returned.
        ParentNode = FindNode(tvUIElements.Nodes(0), ParentReportElement)
        If ParentNode IsNot Nothing Then
            Return AddNode(ReportElement, ParentNode, NodeType)
        End If
        Return Nothing
    End Function

    Public Function AddNode(ByVal ReportElement As ReportElement, ByVal ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode, ByVal NodeType As String) As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UltraNode As Infragistics.Win.UltraWinTree.UltraTreeNode

        If ParentNode Is Nothing Then
            ' A Nothing parent rebuilds the columns and discards every existing node, so the
            ' returned node becomes the only one in the tree.
            InitialiseTree()
            UltraNode = Me.tvUIElements.Nodes.Add(Nothing, "Report")
            UltraNode.SetCellValue(colType, "Report")
            UltraNode.SetCellValue(colName, "__Report")
            UltraNode.Expanded = True
        Else
            UltraNode = ParentNode.Nodes.Add(Nothing, "UIElement")


            ' The first matching type test sets the Type cell. An element of none of these types,
            ' or a SpecialField other than CurrentDate or PageNo, leaves the Type cell empty.
            If TypeOf (ReportElement) Is DataField Then
                UltraNode.SetCellValue(colType, "Field")
            ElseIf TypeOf (ReportElement) Is AreaBase Then
                UltraNode.SetCellValue(colType, CType(ReportElement, AreaBase).AreaType)
            ElseIf TypeOf (ReportElement) Is Band Then
                UltraNode.SetCellValue(colType, "Band")
            ElseIf TypeOf (ReportElement) Is SubArea Then
                UltraNode.SetCellValue(colType, "Sub Area")
            ElseIf TypeOf (ReportElement) Is TextField Then
                UltraNode.SetCellValue(colType, "Text")
            ElseIf TypeOf (ReportElement) Is LocalField Then
                UltraNode.SetCellValue(colType, "Local Field")
            ElseIf TypeOf (ReportElement) Is SpecialField Then
                Select Case CType(ReportElement, SpecialField).SpecialFieldType
                    Case ReportTypes.SpecialFieldTypeEnum.CurrentDate
                        UltraNode.SetCellValue(colType, "Current Date")
                    Case ReportTypes.SpecialFieldTypeEnum.PageNo
                        UltraNode.SetCellValue(colType, "Page No")
                End Select
            End If

            UltraNode.SetCellValue(colName, ReportElement.Name)

        End If

        ' Tag is the link that FindNode searches on, and AfterSelect casts it back to
        ' ReportElement when it raises the selection event.
        UltraNode.Tag = ReportElement

        Return UltraNode

    End Function

    Public Sub RemoveNode(ByVal ReportElement As ReportElement)
        Dim Node As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Node = FindNode(tvUIElements.Nodes(0), ReportElement)
        If Node IsNot Nothing Then
            ' FindNode never returns the node it starts from, so any node it finds has a parent to
            ' be removed from.
            ParentNode = Node.Parent
            ParentNode.Nodes.Remove(Node)
        End If
    End Sub

    Public Function GetNode(ByVal ReportElement As ReportElement) As Infragistics.Win.UltraWinTree.UltraTreeNode
        Return FindNode(tvUIElements.Nodes(0), ReportElement)
    End Function

    Private Sub InitialiseTree()
        Dim TreeLayout As Infragistics.Win.UltraWinTree.UltraTreeColumnSet

        tvUIElements.Nodes.Clear()
        TreeLayout = Me.tvUIElements.ColumnSettings.RootColumnSet
        TreeLayout.Columns.Clear()

        Me.tvUIElements.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.OutlookExpress
        Me.tvUIElements.Indent = 15
        Me.tvUIElements.Override.SelectionType = Infragistics.Win.UltraWinTree.SelectType.None
        Me.tvUIElements.ColumnSettings.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.tvUIElements.ColumnSettings.CellAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.tvUIElements.ColumnSettings.LabelPosition = Infragistics.Win.UltraWinTree.NodeLayoutLabelPosition.None

        colType = TreeLayout.Columns.Add("Type")
        colType.DataType = GetType(String)
        ' Each column gets half the control's width, converted with CInt's round-half-to-even
        ' rule, so a width of 301 gives 150.5 and then 150 pixels.
        colType.LayoutInfo.PreferredCellSize = New System.Drawing.Size(CInt(Me.Width / 2), 0)
        colType.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Default

        colName = TreeLayout.Columns.Add("Name")
        colName.DataType = GetType(String)
        colName.LayoutInfo.PreferredCellSize = New System.Drawing.Size(CInt(Me.Width / 2), 0)
        colName.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Default

        Me.tvUIElements.ColumnSettings.AutoFitColumns = Infragistics.Win.UltraWinTree.AutoFitColumns.None
        colName.SortType = Infragistics.Win.UltraWinTree.SortType.Descending

    End Sub

    Private Sub tvUIElements_AfterSelect(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles tvUIElements.AfterSelect

        Try
            If e.NewSelections.Count = 1 Then
                Dim Node As Infragistics.Win.UltraWinTree.UltraTreeNode

                Node = e.NewSelections.Item(0)
                ' Nodes without an element in Tag raise no event.
                If Node.Tag Is Nothing Then Exit Sub

                RaiseEvent UIElementSelected(Me, New DesignUIElementExplorer_ReportItemSelected_EventArgs(CType(Node.Tag, ReportElement)))

            End If
        Catch ex As Exception
            '   Catch Exception If it's still loading
        End Try

    End Sub

    Private Function FindNode(ByVal ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode, ByVal ReportElement As ReportElement) As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim Ultranode As Infragistics.Win.UltraWinTree.UltraTreeNode
        ' The search is depth-first and by reference: each child is compared before its own
        ' subtree is searched. The starting node itself is never compared, so the root cannot be
        ' found this way.
        For Each Ultranode In ParentNode.Nodes
            If Ultranode.Tag Is ReportElement Then
                Return Ultranode
            End If
            Ultranode = FindNode(Ultranode, ReportElement)
            If Ultranode IsNot Nothing Then Return Ultranode
        Next
        Return Nothing
    End Function


    Private Sub tvUIElements_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvUIElements.SizeChanged
        ' colType is Nothing until InitialiseTree has run, so resizes that happen before the first
        ' root node is added change nothing.
        If colType IsNot Nothing Then
            colType.LayoutInfo.PreferredCellSize = New System.Drawing.Size(CInt(Me.Width / 2), 0)
            colName.LayoutInfo.PreferredCellSize = New System.Drawing.Size(CInt(Me.Width / 2), 0)
        End If
    End Sub
End Class
