' Lets the user edit a report design's single chain of group bands as a tree, then rewires the
' design to match. Display stores the design and data source, builds the tree from the band chain
' (a root node for the design, with each band nested as the only child of the band above it) and
' fills the field list before showing the dialog modally. Dragging, the add panel and the remove
' tool change only tree nodes and the RemovedBands list. The band objects change only when OK
' walks the real chain and the tree chain side by side. OK then repairs shape sub-area references
' and closes.
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.Insight.ReportDesignControls

Public Class frmGroupWizard
    ''' <summary>
    ''' Design whose band chain is shown and, on OK, rewritten in place.
    ''' </summary>
    Private m_Design As InsightReportBase
    ''' <summary>
    ''' Data source whose columns become the fields offered for a new group; only a DataSet yields
    ''' any fields.
    ''' </summary>
    Private m_DataSource As Object

    ''' <summary>
    ''' Client point of the last mouse press, used by MouseMove as the centre of the drag threshold
    ''' box.
    ''' </summary>
    Private lastMouseDownPoint As Point = Point.Empty

    ''' <summary>
    ''' Tree and field list must be filled before ShowDialog, because every handler reads
    ''' tvGroup.Nodes(0) as the root.
    ''' </summary>
    Public Function Display(ByVal Design As InsightReportBase, ByVal DataSource As Object) As DialogResult
        Me.m_Design = Design
        Me.m_DataSource = DataSource
        DisplayGroups()
        SetUpFields()
        Return Me.ShowDialog
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks the real band chain (CurrentBand) and the tree chain (CurrentTreeBand) in step,
    ''' relinking Parent and ChildBands until the real chain matches the tree. PreviousBand is the
    ''' last band already in its final place, starting at the design itself. Example: real A→B, tree
    ''' B→A: first pass sees B≠A, moves B's detail to A, links design→B→A; B then matches, and next
    ''' A matches; tree ends and A has no children, so nothing more changes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim CurrentBand As Band = Nothing
        Dim CurrentNode As UltraTreeNode = Nothing
        Dim CurrentTreeBand As Band = Nothing
        Dim PreviousBand As SegmentBase
        Dim PreviousBandB As SegmentBase
        Dim CurrentDetail As Detail = Nothing

        If Me.m_Design.ChildBands.Count <> 0 Then
            CurrentBand = Me.m_Design.ChildBands(0)
        End If
        If Me.tvGroup.Nodes(0).Nodes.Count <> 0 Then
            CurrentNode = Me.tvGroup.Nodes(0).Nodes(0)
            CurrentTreeBand = CType(CurrentNode.Tag, Band)
        End If
        PreviousBand = Me.m_Design
        PreviousBandB = Me.m_Design

        ' Runs while either chain has a band left; the first branch ends the loop once the tree
        ' chain is exhausted.
        Do While (CurrentBand IsNot Nothing) Or (CurrentTreeBand IsNot Nothing)
            ' The tree has no more bands, so every real band still below is dropped: the walk goes
            ' down to the deepest one, and its detail moves up to PreviousBand.
            If CurrentTreeBand Is Nothing Then
                Do While CurrentBand.ChildBands.Count <> 0
                    CurrentBand = CurrentBand.ChildBands(0)
                Loop
                If CurrentBand IsNot PreviousBand Then
                    PreviousBand.ChildBands.Clear()
                    CurrentBand.Details(0).Parent = PreviousBand
                    PreviousBand.Details.Add(CurrentBand.Details(0))
                End If
                Exit Do
            ElseIf Me.RemovedBands.Contains(CurrentBand) Then
                PreviousBandB = CType(CurrentBand.Parent, SegmentBase)
                Dim NextBand As Band = Nothing
                If CurrentBand.ChildBands.Count <> 0 Then
                    NextBand = CurrentBand.ChildBands(0)
                    NextBand.Parent = PreviousBandB
                    PreviousBandB.ChildBands.Clear()
                    PreviousBandB.ChildBands.Add(NextBand)
                Else
                    If CurrentBand.Details.Count <> 0 Then
                        CurrentDetail = CurrentBand.Details(0)
                        CurrentDetail.Parent = PreviousBandB
                        PreviousBandB.ChildBands.Clear()
                        CurrentBand.Details.Clear()
                        PreviousBandB.Details.Add(CurrentDetail)
                    End If
                End If
                PreviousBand = PreviousBandB
                CurrentBand = NextBand
            Else

                ' The real chain ended but the tree still has a band, such as one added at the
                ' bottom. It takes over the detail, and the walk continues below it.
                If CurrentBand Is Nothing Then
                    If PreviousBand.Details.Count <> 0 Then
                        CurrentDetail = PreviousBand.Details(0)
                        CurrentDetail.Parent = CurrentTreeBand
                        PreviousBand.Details.Clear()
                        CurrentTreeBand.Details.Add(CurrentDetail)
                    End If
                    PreviousBand.AddBand(CurrentTreeBand)
                    CurrentTreeBand.Parent = PreviousBand
                    CurrentBand = CurrentTreeBand
                ElseIf CurrentBand IsNot CurrentTreeBand Then
                    PreviousBandB = CType(CurrentTreeBand.Parent, SegmentBase)
                    If CurrentTreeBand.ChildBands.Count <> 0 Then
                        Dim NextBand As Band = CurrentTreeBand.ChildBands(0)
                        NextBand.Parent = PreviousBandB
                        PreviousBandB.ChildBands.Clear()
                        PreviousBandB.ChildBands.Add(NextBand)
                    Else
                        If CurrentTreeBand.Details.Count <> 0 Then
                            CurrentDetail = CurrentTreeBand.Details(0)
                            CurrentDetail.Parent = CurrentBand
                            CurrentTreeBand.Details.Clear()
                            CurrentBand.ChildBands.Clear()
                            CurrentBand.Details.Add(CurrentDetail)
                        End If
                    End If
                    PreviousBand.ChildBands.Clear()
                    CurrentTreeBand.ChildBands.Clear()
                    PreviousBand.ChildBands.Add(CurrentTreeBand)
                    CurrentTreeBand.Parent = PreviousBand
                    CurrentTreeBand.ChildBands.Add(CurrentBand)
                    CurrentBand.Parent = CurrentTreeBand
                    CurrentBand = CurrentTreeBand
                End If
                ' When the two bands already match, neither branch above ran and the band just
                ' becomes the new anchor.
                PreviousBand = CurrentBand

                ' Advances both chains one level. When the tree ends, CurrentBand is left on the
                ' anchor, so the next pass goes down from there and drops anything still below it.
                If CurrentNode.HasNodes Then
                    CurrentNode = CurrentNode.Nodes(0)
                    CurrentTreeBand = CType(CurrentNode.Tag, Band)
                    If CurrentBand.ChildBands.Count <> 0 Then
                        CurrentBand = CurrentBand.ChildBands(0)
                    Else
                        CurrentBand = Nothing
                        PreviousBand.ChildBands.Clear()
                    End If
                Else
                    CurrentNode = Nothing
                    CurrentTreeBand = Nothing
                End If
            End If
        Loop
        ' Runs only after all relinking, since removed bands take their sub-areas out of the
        ' design and shapes that pointed into them must be reset.
        CheckShapes()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Root node has no Tag, which is how the handlers tell it apart from band nodes. Only each
    ''' band's first child band is followed, so the tree is always a single chain; each node's key
    ''' is the band name and its text adds the grouping column.
    ''' </summary>
    Private Sub DisplayGroups()
        Dim RootNode As UltraTreeNode = Me.tvGroup.Nodes.Add("Report", Me.m_Design.Name)
        RootNode.Tag = Nothing
        If Me.m_Design.ChildBands.Count <> 0 Then
            Dim CurrentBand As Band = Me.m_Design.ChildBands(0)
            Dim ChildNode As UltraTreeNode = RootNode.Nodes.Add(CurrentBand.Name, CurrentBand.Name & " (" & CurrentBand.BandDataColumn & ")")
            ChildNode.Tag = CurrentBand
            Do While CurrentBand.ChildBands.Count <> 0
                CurrentBand = CurrentBand.ChildBands(0)
                ChildNode = ChildNode.Nodes.Add(CurrentBand.Name, CurrentBand.Name & " (" & CurrentBand.BandDataColumn & ")")
                ChildNode.Tag = CurrentBand
            Loop
            Me.tvGroup.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' Dropping a band onto a node makes it that node's only child. The target's old child is moved
    ''' beneath the dragged node, and the dragged node's own old child goes back to its former
    ''' parent, so the chain stays linear. Example: chain R→A→B→C, drag A onto B: C is detached, A
    ''' is removed, B returns under R, A goes under B and C under A, giving R→B→A→C.
    ''' </summary>
    Private Sub tvGroup_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvGroup.DragDrop
        Dim treeView As UltraTree = DirectCast(sender, UltraTree)
        Dim Point As Point = treeView.PointToClient(New Point(e.X, e.Y))
        Dim NewParentNode As UltraTreeNode = treeView.GetNodeFromPoint(Point)

        If NewParentNode IsNot Nothing Then
            Dim DraggedNode As UltraTreeNode = CType(e.Data.GetData(GetType(UltraTreeNode)), UltraTreeNode)
            If DraggedNode IsNot Nothing Then
                ' A drop on the current parent or on itself would leave the order unchanged, so it
                ' is ignored.
                If DraggedNode.Parent IsNot NewParentNode AndAlso DraggedNode IsNot NewParentNode Then
                    Dim TempParentNode As UltraTreeNode
                    If NewParentNode.Nodes.Count <> 0 Then
                        TempParentNode = NewParentNode.Nodes(0)
                        TempParentNode.Remove()
                    Else
                        TempParentNode = Nothing
                    End If
                    Dim ReplaceParent As UltraTreeNode = DraggedNode.Parent
                    DraggedNode.Remove()
                    If DraggedNode.Nodes.Count <> 0 Then
                        Dim NewReplaceParentNode As UltraTreeNode = DraggedNode.Nodes(0)
                        NewReplaceParentNode.Remove()
                        ReplaceParent.Nodes.Add(NewReplaceParentNode)
                    End If
                    NewParentNode.Nodes.Add(DraggedNode)
                    If TempParentNode IsNot Nothing Then
                        DraggedNode.Nodes.Add(TempParentNode)
                    End If

                    Me.tvGroup.ExpandAll()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows a move only over a node, and selects that node so the user sees where the band will
    ''' land.
    ''' </summary>
    Private Sub tvGroup_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvGroup.DragOver
        Dim TreeView As UltraTree = DirectCast(sender, UltraTree)
        Dim Point As Point = TreeView.PointToClient(New Point(e.X, e.Y))
        Dim TargetNode As UltraTreeNode = TreeView.GetNodeFromPoint(Point)

        If TargetNode Is Nothing Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.Move
            TargetNode.Selected = True
            TreeView.Refresh()
        End If
    End Sub

    Private Sub tvGroup_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvGroup.MouseDown
        lastMouseDownPoint = New Point(e.X, e.Y)
        ' Right click opens the group menu for the node under the pointer; Remove is enabled only
        ' for band nodes, so the root cannot be removed.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ClientPoint As Point = Me.tvGroup.PointToClient(New Point(e.X, e.Y))
            Dim CurrentNode As UltraTreeNode = tvGroup.GetNodeFromPoint(e.X, e.Y)
            If CurrentNode IsNot Nothing Then
                Me.tvGroup.ActiveNode = CurrentNode
                CurrentNode.Selected = True
                If TypeOf CurrentNode.Tag Is Band Then
                    Me.tbManager.Tools("RemoveGroup").SharedProps.Enabled = True
                Else
                    Me.tbManager.Tools("RemoveGroup").SharedProps.Enabled = False
                End If
                Me.tbManager.ShowPopup("GroupPopup")
            End If
        End If
    End Sub
    ''' <summary>
    ''' A drag starts only with the left button down on a band node, and only once the pointer
    ''' leaves a DragSize box centred on the press point. Example with a 4×4 size and a press at
    ''' (100,50): the box spans x 98 to 101, so a move to (102,50) starts the drag.
    ''' </summary>
    Private Sub tvGroup_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvGroup.MouseMove
        Dim treeView As UltraTree = DirectCast(sender, UltraTree)
        If treeView.ActiveNode IsNot Nothing Then
            If e.Button = MouseButtons.Left AndAlso TypeOf treeView.ActiveNode.Tag Is Band Then
                Dim point As Point = New Point(e.X, e.Y)
                Dim scrollRect As Rectangle = New Rectangle(lastMouseDownPoint, SystemInformation.DragSize)
                ' CInt rounds the half size to even, so an odd width such as 5 gives 2, not 3.
                scrollRect.X = CInt(scrollRect.X - SystemInformation.DragSize.Width / 2)
                scrollRect.Y = CInt(scrollRect.Y - SystemInformation.DragSize.Height / 2)
                If Not scrollRect.Contains(point) Then
                    treeView.DoDragDrop(treeView.ActiveNode, DragDropEffects.All)
                End If

            End If
        End If
    End Sub

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "AddGroup"
                ' Tree stays disabled while the field panel is open; btnGroupAdd and
                ' btnGroupCancel both re-enable it.
                Me.tvGroup.Enabled = False
                Me.pnlGroup.Visible = True
            ' Removal is only recorded here; OK splices the band out of the real chain. The
            ' removed node's first child takes its place under the old parent, keeping the tree a
            ' single chain.
            Case "RemoveGroup"
                Dim SelectedNode As UltraTreeNode = Me.tvGroup.ActiveNode
                If SelectedNode IsNot Nothing Then
                    RemovedBands.Add(CType(SelectedNode.Tag, Band))
                    Dim NewDepartureParent As UltraTreeNode = SelectedNode.Parent
                    SelectedNode.Remove()
                    If SelectedNode.Nodes.Count <> 0 Then
                        Dim NewDepartureChild As UltraTreeNode = SelectedNode.Nodes(0)
                        NewDepartureChild.Remove()
                        If NewDepartureParent Is Nothing Then
                            Me.tvGroup.Nodes.Add(NewDepartureChild)
                        Else
                            NewDepartureParent.Nodes.Add(NewDepartureChild)
                        End If
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Lists the columns of the design's DataMember table, or of the first table when DataMember is
    ''' empty. When the data source is not a DataSet or the table is missing, the list stays empty,
    ''' and selecting Rows(0) then raises an error inside the Try, which the empty Catch ends
    ''' silently.
    ''' </summary>
    Private Sub SetUpFields()
        Dim DSFields As New List(Of String)
        Try
            If TypeOf Me.m_DataSource Is DataSet Then
                Dim CheckTable As String = Me.m_Design.DataMember
                If CheckTable = "" Then
                    CheckTable = CType(Me.m_DataSource, DataSet).Tables(0).TableName
                End If

                If CType(Me.m_DataSource, DataSet).Tables.Contains(CheckTable) Then
                    For Each dc As DataColumn In CType(Me.m_DataSource, DataSet).Tables(CheckTable).Columns
                        DSFields.Add(dc.ColumnName)
                    Next
                Else
                    CoreV4.CoreFunctions.ShowErrorMessage("The Datamember for this report cannot be found in the Datasource", "Display Datasource Fields")
                End If

            End If
            Me.cboAvailableFields.DataSource = DSFields
            Me.cboAvailableFields.DisplayLayout.Bands(0).ColHeadersVisible = False
            Me.cboAvailableFields.DisplayLayout.Bands(0).Columns(0).Width = Me.cboAvailableFields.Width
            Me.cboAvailableFields.SelectedRow = Me.cboAvailableFields.Rows(0)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a band for the chosen field with one visible sub-area each in its header (name suffix
    ''' H) and footer (suffix F), then inserts its node directly below the active node, pushing that
    ''' node's old child beneath it. The band joins the design's real chain only when OK is pressed.
    ''' </summary>
    Private Sub btnGroupAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupAdd.Click
        Try
            Dim newBand As Band

            Me.pnlGroup.Visible = False
            Me.tvGroup.Enabled = True
            newBand = New Band(GetName(Me.cboAvailableFields.Text), Me.m_Design)
            Dim SubArea As New SubArea(newBand.Header)
            SubArea.Name &= "H"
            SubArea.Visible = New BooleanFormula(SubArea, "Visible", True)
            newBand.Header.SubAreas.Add(SubArea)
            newBand.Header.Visible = New BooleanFormula(newBand.Header, "Visible", True)

            SubArea = New SubArea(newBand.Footer)
            SubArea.Name &= "F"
            SubArea.Visible = New BooleanFormula(SubArea, "Visible", True)
            newBand.Footer.SubAreas.Add(SubArea)
            newBand.Footer.Visible = New BooleanFormula(newBand.Footer, "Visible", True)

            newBand.BandDataColumn = Me.cboAvailableFields.Text
            Dim ParentNode As UltraTreeNode = Me.tvGroup.ActiveNode
            Dim TempParentNode As UltraTreeNode
            ' With no active node, ParentNode is Nothing and the empty Catch ends the handler
            ' after the panel has already been hidden.
            If ParentNode.HasNodes Then
                TempParentNode = ParentNode.Nodes(0)
                TempParentNode.Remove()
            Else
                TempParentNode = Nothing
            End If
            Dim ChildNode As UltraTreeNode = ParentNode.Nodes.Add(newBand.Name, newBand.Name & " (" & newBand.BandDataColumn & ")")
            ChildNode.Tag = newBand
            If TempParentNode IsNot Nothing Then
                ChildNode.Nodes.Add(TempParentNode)
            End If

            Me.tvGroup.ExpandAll()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnGroupCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCancel.Click
        Me.pnlGroup.Visible = False
        Me.tvGroup.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns "Group_" plus the field name, made unique against every node key in the chain,
    ''' ignoring case. On a clash the name gains the suffix "a", and later clashes replace that last
    ''' character with the next one, and the whole chain is rescanned each time. Example: with
    ''' Group_Region and Group_Regiona present, field Region gives Group_Regiona, then
    ''' Group_Regionb.
    ''' </summary>
    Private Function GetName(ByVal FieldName As String) As String
        Dim NewName As String = "Group_" & FieldName
        Dim ChangeName As String = ""
        Dim Redo As Boolean = True
        Do While Redo
            Redo = False
            Dim currentNode As UltraTreeNode = Me.tvGroup.Nodes(0)
            Do While currentNode IsNot Nothing
                If currentNode.Key.ToLower = NewName.ToLower Then
                    Redo = True
                    If ChangeName <> "" Then
                        ChangeName = Chr(Asc(ChangeName) + 1)
                        NewName = Mid(NewName, 1, NewName.Length - 1) & ChangeName
                    Else
                        ChangeName = "a"
                        NewName = NewName & ChangeName
                    End If
                    Exit Do
                End If
                If currentNode.HasNodes Then
                    currentNode = currentNode.Nodes(0)
                Else
                    currentNode = Nothing
                End If
            Loop
        Loop
        Return NewName
    End Function

#Region "Shape Check"

    ''' <summary>
    ''' Visits every area still in the design: page header and footer (reports only), the design's
    ''' header, footer and first detail, then the header, footer and first detail of each band down
    ''' the chain.
    ''' </summary>
    Private Sub CheckShapes()
        If Me.m_Design.isReport Then
            CheckShapesInArea(Me.m_Design.asReport.PageHeader)
            CheckShapesInArea(Me.m_Design.asReport.PageFooter)
        End If
        CheckShapesInArea(Me.m_Design.Header)
        CheckShapesInArea(Me.m_Design.Footer)
        If Me.m_Design.Details.Count <> 0 Then
            CheckShapesInArea(Me.m_Design.Details(0))
        End If
        If Me.m_Design.ChildBands.Count <> 0 Then
            Dim CheckBand As Band = Me.m_Design.ChildBands(0)
            Do While CheckBand IsNot Nothing
                CheckShapesInArea(CheckBand.Header)
                CheckShapesInArea(CheckBand.Footer)
                If CheckBand.Details.Count <> 0 Then
                    CheckShapesInArea(CheckBand.Details(0))
                End If
                If CheckBand.ChildBands.Count <> 0 Then
                    CheckBand = CheckBand.ChildBands(0)
                Else
                    CheckBand = Nothing
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' A shape whose BottomSubArea name no longer resolves in the design is reset to the sub-area
    ''' that holds the shape, so it ends in its own sub-area.
    ''' </summary>
    Private Sub CheckShapesInArea(ByVal Area As AreaBase)

        For Each SA As SubArea In Area.SubAreas
            For Each DO1 As DisplayObject In SA.DisplayObjects
                If DO1.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Shape Then
                    Dim dui As Tortenix.Insight.ReportDesignControls.DesignUIDisplayObject = CType(DO1.DesignUIElement, Tortenix.Insight.ReportDesignControls.DesignUIDisplayObject)
                    Dim BottomSA As SubArea = ReportShared.FindSubArea(Me.m_Design, CType(DO1, BasicShape).BottomSubArea)
                    If BottomSA Is Nothing Then
                        CType(DO1, BasicShape).BottomSubArea = SA.Name
                    End If
                End If
            Next
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Bands picked for removal in this dialog; btnOK_Click splices each one out of the real chain
    ''' as it reaches it.
    ''' </summary>
    Private RemovedBands As New List(Of Band)

End Class
