' Drives the column, grouping and summary pages of a report wizard and then turns the choices into
' a report design. Three pairs of trees are used: available and selected columns, available and
' selected groups, and available summary fields against a selected-summary tree. Selected groups
' form a single chain in which each group is nested as the first child of the one before it. The
' selected-summary tree mirrors that chain: each level holds its summary fields followed by at
' most one group node as its last child. Group moves and removals are repeated on the summary tree
' by key, and CreateReportDesign walks that summary chain to build nested bands, footer sums and
' the detail section.
Imports Infragistics.Win.UltraWinTree

Partial Public Class frmReportWizard
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Lets the user browse for a saved .rptx definition, starting in a SavedDefinitions folder
    ''' under the machine-wide application data folder. On OK it copies the full path to the
    ''' definition text box and the file name to the report name.
    ''' </summary>
    Private Sub btnExistingDefinition_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExistingDefinition.Click
        Dim _dirPath As String    'The path to the Config file for the system.
        ' When a dashboard base assembly is loaded, the folder is keyed by the current product's
        ' key; otherwise a fixed product folder is used.
        If CoreV4.Common.DashboardBaseAssembly IsNot Nothing Then
            _dirPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & CoreV4.Common.Product.Key
        Else
            _dirPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
        End If
        Dim _ofdExistingDefinition As OpenFileDialog = New OpenFileDialog
        _ofdExistingDefinition.Filter = "Definitions|*.rptx"
        _ofdExistingDefinition.InitialDirectory = _dirPath & "\SavedDefinitions"

        ' Cancelling the dialog leaves both text boxes unchanged.
        If _ofdExistingDefinition.ShowDialog = DialogResult.OK Then
            txtExistingDefinition.Text = _ofdExistingDefinition.FileName
            Dim _fiReportDefinitionFile As System.IO.FileInfo = New System.IO.FileInfo(txtExistingDefinition.Text)
            ' FileInfo.Name keeps the extension, so picking "Sales.rptx" makes the report name
            ' "Sales.rptx".
            txtReportName.Text = _fiReportDefinitionFile.Name
        End If

    End Sub
    ''' <summary>
    ''' One handler serves all three radio buttons; only the existing-definition choice shows its
    ''' panel, and either other choice hides it.
    ''' </summary>
    Private Sub rdoExistingDefinition_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDocumentManager.CheckedChanged, rdoExistingDefinition.CheckedChanged, rdoNewDefinition.CheckedChanged
        If rdoExistingDefinition.Checked Then
            'Enable controls for prebuilt definition(s).
            pnlExistingDefinition.Visible = True
        Else
            pnlExistingDefinition.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Moves every selected available column to the end of the selected list, so the order of the
    ''' selected list is the order in which columns were added.
    ''' </summary>
    Private Sub btnAddReportColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddReportColumn.Click
        ' Each pass takes the first selected node; the loop relies on a removed node dropping out
        ' of SelectedNodes, or it would never end.
        Do While tvAvailable.SelectedNodes.Count <> 0

            Dim _Node As UltraTreeNode = tvAvailable.SelectedNodes(0)
            _Node.Remove()
            tvSelected.Nodes.Add(_Node)
        Loop
        ' Reselects the first remaining available column so that the next click has something to
        ' move.
        If tvAvailable.Nodes.Count <> 0 Then
            tvAvailable.Nodes(0).Selected = True
        End If
        ' Only the available list is re-sorted; the selected list keeps its manual order.
        tvAvailable.RefreshSort()

    End Sub
    ''' <summary>
    ''' Returns the selected columns to the available list.
    ''' </summary>
    Private Sub btnRemoveReportColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveReportColumn.Click
        Do While tvSelected.SelectedNodes.Count <> 0
            Dim _Node As UltraTreeNode = tvSelected.SelectedNodes(0)
            _Node.Remove()
            tvAvailable.Nodes.Add(_Node)
        Loop
        If tvSelected.Nodes.Count <> 0 Then
            tvSelected.Nodes(0).Selected = True
        End If
        ' Re-sorting the available list puts returned columns back in their sorted place rather
        ' than at the end.
        tvAvailable.RefreshSort()

    End Sub
    ''' <summary>
    ''' Index 0 is read on each pass instead of using For Each, because every Remove shrinks the
    ''' collection being walked.
    ''' </summary>
    Private Sub btnAddReportColumnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddReportColumnAll.Click
        Do While tvAvailable.Nodes.Count <> 0

            Dim _Node As UltraTreeNode = tvAvailable.Nodes(0)
            _Node.Remove()
            tvSelected.Nodes.Add(_Node)
        Loop
        tvAvailable.RefreshSort()

    End Sub
    Private Sub btnRemoveReportColumnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveReportColumnAll.Click
        Do While tvSelected.Nodes.Count <> 0
            Dim _Node As UltraTreeNode = tvSelected.Nodes(0)
            _Node.Remove()
            tvAvailable.Nodes.Add(_Node)
        Loop
        tvAvailable.RefreshSort()

    End Sub
    ''' <summary>
    ''' Double-clicking behaves like the add button, except that afterwards the first selected
    ''' column is highlighted instead of the first available one.
    ''' </summary>
    Private Sub tvAvailable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAvailable.DoubleClick
        Do While tvAvailable.SelectedNodes.Count <> 0
            Dim _Node As UltraTreeNode = tvAvailable.SelectedNodes(0)
            _Node.Remove()
            tvSelected.Nodes.Add(_Node)
        Loop
        If tvSelected.Nodes.Count <> 0 Then
            tvSelected.Nodes(0).Selected = True
        End If
        tvAvailable.RefreshSort()
    End Sub
    ''' <summary>
    ''' Double-clicking a selected column sends it back to the available list, the same as the
    ''' remove button.
    ''' </summary>
    Private Sub tvSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSelected.DoubleClick
        Do While tvSelected.SelectedNodes.Count <> 0
            Dim _Node As UltraTreeNode = tvSelected.SelectedNodes(0)
            _Node.Remove()
            tvAvailable.Nodes.Add(_Node)
        Loop
        If tvSelected.Nodes.Count <> 0 Then
            tvSelected.Nodes(0).Selected = True
        End If
        tvAvailable.RefreshSort()
    End Sub
    ''' <summary>
    ''' Swaps the first selected column with the one above it. At index 0 it does nothing.
    ''' </summary>
    Private Sub btnReportColumnsUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportColumnsUp.Click
        If tvSelected.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvSelected.SelectedNodes(0)
            ' The index is captured before Remove, because a detached node no longer has its old
            ' position. A node at index 2 is reinserted at 1.
            Dim _Index As Int16 = _Node.Index
            If _Index > 0 Then
                _Node.Remove()
                tvSelected.Nodes.Insert(_Index - 1, _Node)
                _Node.Selected = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Swaps the first selected column with the one below it. With 4 columns a node at index 1
    ''' moves to 2, while the node at index 3 stays, because 3 &lt; 3 is false.
    ''' </summary>
    Private Sub btnReportColumnsDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportColumnsDown.Click
        If tvSelected.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvSelected.SelectedNodes(0)
            Dim _Index As Int16 = _Node.Index
            If _Index < tvSelected.Nodes.Count - 1 Then
                _Node.Remove()
                tvSelected.Nodes.Insert(_Index + 1, _Node)
                _Node.Selected = True
            End If
        End If

    End Sub

    Private Sub btnAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGroup.Click
        AddAvailableGroup()
    End Sub
    Private Sub btnRemoveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGroup.Click
        RemoveSelectedGroup()
    End Sub
    ''' <summary>
    ''' Same as AddAvailableGroup but for every available group. Each group is nested under the
    ''' deepest selected group, so the chain grows in list order.
    ''' </summary>
    Private Sub btnAddGroupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGroupAll.Click
        Do While tvAvailableGroups.Nodes.Count <> 0 'the groups.
            Dim _Node As UltraTreeNode = tvAvailableGroups.Nodes(0)
            _Node.Remove()
            If tvSelectedGroups.Nodes.Count <> 0 Then
                ' GetLastGroupNode is evaluated again on each pass, so the group added in the
                ' previous pass becomes the parent of the next one.
                GetLastGroupNode.Nodes.Add(_Node)
            Else
                tvSelectedGroups.Nodes.Add(_Node)
            End If
            ' A clone becomes the new last child of the deepest summary level, so the next
            ' GetLastSummaryNode call descends into it.
            GetLastSummaryNode.Nodes.Add(_Node.Clone)
            ' The group's text is used as both the value and the display text of its section
            ' option.
            optSection.Items.Add(_Node.Text, _Node.Text)
        Loop
        tvSelectedGroups.ExpandAll()
        tvSelectedSummaryFields.ExpandAll()
        tvAvailableGroups.RefreshSort()


    End Sub
    ''' <summary>
    ''' Detaches the deepest group repeatedly until the chain is empty, so the innermost groups go
    ''' back first.
    ''' </summary>
    Private Sub btnRemoveGroupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGroupAll.Click
        Dim _Node As UltraTreeNode = GetLastGroupNode()

        Do While Not _Node Is Nothing
            _Node.Remove()
            tvAvailableGroups.Nodes.Add(_Node)
            _Node = GetLastGroupNode()
        Loop
        tvAvailableGroups.RefreshSort()
        ' Clears every child of the last top-level summary node, which drops its summary fields as
        ' well as the whole chain of group levels.
        tvSelectedSummaryFields.Nodes(tvSelectedSummaryFields.Nodes.Count - 1).Nodes.Clear()

    End Sub
    Private Sub tvAvailableGroups_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvAvailableGroups.MouseDoubleClick
        ' Double-clicks within 25 pixels of the right edge are ignored.
        If e.X < tvAvailableGroups.Width - 25 Then
            AddAvailableGroup()
        End If
    End Sub
    Private Sub tvSelectedGroups_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSelectedGroups.MouseDoubleClick
        If e.X < tvSelectedGroups.Width - 25 Then
            RemoveSelectedGroup()
        End If
    End Sub
    ''' <summary>
    ''' Swaps the selected group with its parent in the chain. For A &gt; B &gt; C with B selected,
    ''' C is handed to A, A is put under B, and B takes A's old place, giving B &gt; A &gt; C. The
    ''' same swap is then made in the summary tree.
    ''' </summary>
    Private Sub btnGroupUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupUp.Click
        Dim _Node As UltraTreeNode = Nothing
        Dim _NodeGrandParent As UltraTreeNode = Nothing
        Dim _NodeSummary As UltraTreeNode = Nothing


        If tvSelectedGroups.SelectedNodes.Count <> 0 Then
            Dim _SelectedNodes As UltraTreeNode = tvSelectedGroups.SelectedNodes(0)
            _Node = _SelectedNodes.Parent
            ' The top group has no parent, so it cannot move up and the summary tree is left
            ' untouched.
            If Not _Node Is Nothing Then
                _SelectedNodes.Remove()

                _NodeGrandParent = _Node.Parent
                'if _SelectedNodes has nodes then 
                'to maintain structure change the parent
                If _SelectedNodes.Nodes.Count <> 0 Then
                    ' The first child is the selected group's nested group; it moves to the old
                    ' parent so the chain stays unbroken.
                    _NodeSummary = _SelectedNodes.Nodes(0)
                    _NodeSummary.Remove()
                    _Node.Nodes.Add(_NodeSummary)
                End If
                _Node.Remove()
                _SelectedNodes.Nodes.Add(_Node)
                ' With no grandparent, the old parent was the top of the chain, so the selected
                ' group becomes a root node.
                If _NodeGrandParent Is Nothing Then
                    tvSelectedGroups.Nodes.Add(_SelectedNodes)
                Else
                    _NodeGrandParent.Nodes.Add(_SelectedNodes)
                End If
                _SelectedNodes.Selected = True
                tvSelectedGroups.ExpandAll()
                MoveSummerizedGroupUp(_SelectedNodes.Key)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Swaps the selected group with its child. For A &gt; B &gt; C with A selected, C is moved
    ''' under A, B takes A's place, and A goes under B, giving B &gt; A &gt; C. The deepest group
    ''' has no child, so nothing happens.
    ''' </summary>
    Private Sub btnGroupDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupDown.Click
        Dim _Node As UltraTreeNode = Nothing
        Dim _NodesParent As UltraTreeNode = Nothing
        Dim _NodeChildGroup As UltraTreeNode = Nothing


        If tvSelectedGroups.SelectedNodes.Count <> 0 Then
            Dim _SelectedNodes As UltraTreeNode = tvSelectedGroups.SelectedNodes(0)
            If _SelectedNodes.Nodes.Count <> 0 Then

                _Node = _SelectedNodes.Nodes(0)

                If _Node.Nodes.Count <> 0 Then
                    _NodeChildGroup = _Node.Nodes(0)
                    _NodeChildGroup.Remove()
                End If
                _Node.Remove()
                If Not _NodeChildGroup Is Nothing Then
                    _SelectedNodes.Nodes.Add(_NodeChildGroup)
                End If
                _NodesParent = _SelectedNodes.Parent
                _SelectedNodes.Remove()
                If _NodesParent Is Nothing Then
                    tvSelectedGroups.Nodes.Add(_Node)
                Else
                    _NodesParent.Nodes.Add(_Node)
                End If

                _Node.Nodes.Add(_SelectedNodes)
                _SelectedNodes.Selected = True
                tvSelectedGroups.ExpandAll()
                ' Repeats the same swap on the summary tree, located by the selected group's key.
                MoveSummerizedGroupDown(_SelectedNodes.Key)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows first children from the first root down to the deepest group, so for A &gt; B &gt; C
    ''' it returns C. It returns Nothing when no group is selected.
    ''' </summary>
    Private Function GetLastGroupNode() As UltraTreeNode
        Dim _Node As UltraTreeNode = Nothing
        If tvSelectedGroups.Nodes.Count = 0 Then
            Return _Node
        Else
            _Node = tvSelectedGroups.Nodes(0)
            Do While _Node.Nodes.Count <> 0
                _Node = _Node.Nodes(0)
            Loop
            Return _Node
        End If
    End Function
    ''' <summary>
    ''' Starts at the last top-level summary node and descends through last children while they are
    ''' group fields. It stops at the first level whose last child is a summary field or which has
    ''' no children. The summary tree must have at least one root node, and every child's Tag must
    ''' be a ReportDesignField.
    ''' </summary>
    Private Function GetLastSummaryNode() As UltraTreeNode
        Dim _NodeSummary As UltraTreeNode = tvSelectedSummaryFields.Nodes(tvSelectedSummaryFields.Nodes.Count - 1)

        Do While _NodeSummary.Nodes.Count <> 0
            If DirectCast(_NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1).Tag, ReportDesignField).FieldType <> ReportDesignField.ReportDesignFieldTypeEnum.GroupField Then
                Exit Do
            End If
            _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
        Loop
        Return _NodeSummary

    End Function
    ''' <summary>
    ''' Moves each selected available group to the end of the chain, adds a clone at the deepest
    ''' summary level, and offers the group as a section option.
    ''' </summary>
    Private Sub AddAvailableGroup()
        Do While tvAvailableGroups.SelectedNodes.Count <> 0 'the groups.
            Dim _Node As UltraTreeNode = tvAvailableGroups.SelectedNodes(0)
            _Node.Remove()
            If tvSelectedGroups.Nodes.Count <> 0 Then
                GetLastGroupNode.Nodes.Add(_Node)
            Else
                tvSelectedGroups.Nodes.Add(_Node)
            End If
            GetLastSummaryNode.Nodes.Add(_Node.Clone)
            optSection.Items.Add(_Node.Text, _Node.Text)
        Loop
        tvSelectedGroups.ExpandAll()
        tvSelectedSummaryFields.ExpandAll()

        If tvAvailableGroups.Nodes.Count <> 0 Then
            tvAvailableGroups.Nodes(0).Selected = True
        End If
        tvAvailableGroups.RefreshSort()

    End Sub
    ''' <summary>
    ''' Takes the selected group out of the chain and returns it to the available list. Its nested
    ''' group is lifted to its parent or to the root, so for A &gt; B &gt; C removing B leaves A
    ''' &gt; C. The matching summary level and section option are removed as well.
    ''' </summary>
    Private Sub RemoveSelectedGroup()
        Dim _Parent As UltraTreeNode = Nothing
        Dim _NodeNewParent As UltraTreeNode = Nothing
        If tvSelectedGroups.SelectedNodes.Count <> 0 Then 'the groups.
            Dim _Node As UltraTreeNode = tvSelectedGroups.SelectedNodes(0)
            _Parent = _Node.Parent
            If _Node.Nodes.Count <> 0 Then
                _NodeNewParent = _Node.Nodes(0)
                _NodeNewParent.Remove()
                If _Parent Is Nothing Then
                    tvSelectedGroups.Nodes.Add(_NodeNewParent)
                Else
                    _Parent.Nodes.Add(_NodeNewParent)
                End If
            End If
            _Node.Remove()
            tvAvailableGroups.Nodes.Add(_Node)
            'Remove node with summerized Fields.
            RemoveSummerizedGroup(_Node.Key)
            ' Only the first section option whose value equals the group's text is removed.
            For Each objVLI As Infragistics.Win.ValueListItem In optSection.Items
                If objVLI.DataValue = _Node.Text Then
                    optSection.Items.Remove(objVLI)
                    Exit For
                End If
            Next

        End If
        ' The new selection prefers the lifted child, then the old parent, then the first root.
        ' This also runs when nothing was selected.
        If Not _NodeNewParent Is Nothing Then
            _NodeNewParent.Selected = True
        ElseIf Not _Parent Is Nothing Then
            _Parent.Selected = True
        ElseIf tvSelectedGroups.Nodes.Count <> 0 Then
            tvSelectedGroups.Nodes(0).Selected = True
        End If

        tvAvailableGroups.RefreshSort()
    End Sub
    ''' <summary>
    ''' An empty section value hides the section panel; any other value shows it and makes the
    ''' description combo default to the same column.
    ''' </summary>
    Private Sub optSection_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSection.ValueChanged
        If optSection.Value = "" Then
            pnlSection.Visible = False
        Else
            cboSectionDescription.Value = optSection.Value
            pnlSection.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Removes the summary level for a group, keeping the summary chain in step with
    ''' RemoveSelectedGroup. Its summary fields are deleted, and any nested group level is lifted to
    ''' the removed node's parent.
    ''' </summary>
    Private Sub RemoveSummerizedGroup(ByVal Key As String)

        Dim _NodeParent As UltraTreeNode = Nothing
        Dim _NodeSubGroup As UltraTreeNode = Nothing
        Dim _Node As UltraTreeNode = FindGroupSummaryNode(Key)

        If Not _Node Is Nothing Then
            _NodeParent = _Node.Parent
            If _Node.Nodes.Count <> 0 Then
                'remove Summary fields from low to top.

                For _index As Int16 = _Node.Nodes.Count - 1 To 0 Step -1
                    _NodeSubGroup = _Node.Nodes(_index)
                    If DirectCast(_NodeSubGroup.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                        _NodeSubGroup.Remove()
                    End If
                Next
                ' After the summary fields are gone, any remaining child is the nested group
                ' level. Add places it last under the parent, keeping the rule that a group comes
                ' last.
                If _Node.Nodes.Count <> 0 Then
                    _NodeSubGroup = _Node.Nodes(0)
                    _NodeSubGroup.Remove()
                    If _NodeParent Is Nothing Then
                        tvSelectedSummaryFields.Nodes.Add(_NodeSubGroup)
                    Else
                        _NodeParent.Nodes.Add(_NodeSubGroup)
                    End If
                End If
            End If

            _Node.Remove()
        End If

    End Sub
    ''' <summary>
    ''' Walks down the last-child chain from the last top-level summary node and returns the first
    ''' level whose key matches. The top node itself is never compared, and Nothing is returned when
    ''' no level matches.
    ''' </summary>
    Private Function FindGroupSummaryNode(ByVal Key As String) As UltraTreeNode
        Dim _NodeSummary As UltraTreeNode = tvSelectedSummaryFields.Nodes(tvSelectedSummaryFields.Nodes.Count - 1)
        Do While _NodeSummary.Nodes.Count <> 0
            _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
            If _NodeSummary.Key = Key Then
                Return _NodeSummary
            End If
        Loop
        Return Nothing
    End Function
    ''' <summary>
    ''' Mirrors btnGroupUp on the summary tree by swapping a group level with its parent level. Each
    ''' level keeps its own summary fields: with Root &gt; A &gt; B, moving B up gives Root &gt; B
    ''' &gt; A, where B holds B's sums and A holds A's sums.
    ''' </summary>
    Private Sub MoveSummerizedGroupUp(ByVal Key As String)

        Dim _NodeParent As UltraTreeNode = Nothing
        Dim _NodeSubGroup As UltraTreeNode = Nothing
        Dim _NodeChildGroup As UltraTreeNode = Nothing
        Dim _Node As UltraTreeNode = FindGroupSummaryNode(Key)

        If Not _Node Is Nothing Then
            _NodeSubGroup = _Node.Parent
            If Not _NodeSubGroup Is Nothing Then
                _Node.Remove()
                _NodeParent = _NodeSubGroup.Parent
                ' The nested group is always the last child, so only that position is checked
                ' before handing it to the parent level.
                If _Node.Nodes.Count <> 0 AndAlso DirectCast(_Node.Nodes(_Node.Nodes.Count - 1).Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.GroupField Then
                    _NodeChildGroup = _Node.Nodes(_Node.Nodes.Count - 1)
                    _NodeChildGroup.Remove()
                    _NodeSubGroup.Nodes.Add(_NodeChildGroup)
                End If
                _NodeSubGroup.Remove()
                ' Add places the old parent last under the moved node, so it stays in the group
                ' slot after that node's summary fields.
                _Node.Nodes.Add(_NodeSubGroup)
                If _NodeParent Is Nothing Then
                    tvSelectedSummaryFields.Nodes.Add(_Node)
                Else
                    _NodeParent.Nodes.Add(_Node)
                End If
                _Node.Selected = True
                tvSelectedSummaryFields.ExpandAll()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Mirrors btnGroupDown by swapping a group level with its child level, whose last child is
    ''' taken as the nested group. The grandchild level, if any, is handed to the moving node first,
    ''' so the chain order matches the group tree.
    ''' </summary>
    Private Sub MoveSummerizedGroupDown(ByVal Key As String)

        Dim _NodeParent As UltraTreeNode = Nothing
        Dim _NodeSubGroup As UltraTreeNode = Nothing
        Dim _NodeChildGroup As UltraTreeNode = Nothing
        Dim _Node As UltraTreeNode = FindGroupSummaryNode(Key)

        If Not _Node Is Nothing Then
            If _Node.Nodes.Count <> 0 Then
                _NodeSubGroup = _Node.Nodes(_Node.Nodes.Count - 1)
                ' Only a last child that is a group field counts as the grandchild level to carry
                ' along.
                If _NodeSubGroup.Nodes.Count <> 0 AndAlso DirectCast(_NodeSubGroup.Nodes(_NodeSubGroup.Nodes.Count - 1).Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.GroupField Then
                    _NodeChildGroup = _NodeSubGroup.Nodes(_NodeSubGroup.Nodes.Count - 1)
                    _NodeChildGroup.Remove()
                End If
                _NodeSubGroup.Remove()
                If Not _NodeChildGroup Is Nothing Then
                    _Node.Nodes.Add(_NodeChildGroup)
                End If
                _NodeParent = _Node.Parent
                _Node.Remove()
                If _NodeParent Is Nothing Then
                    tvSelectedSummaryFields.Nodes.Add(_NodeSubGroup)
                Else
                    _NodeParent.Nodes.Add(_NodeSubGroup)
                End If
                _NodeSubGroup.Nodes.Add(_Node)
                _Node.Selected = True
                tvSelectedSummaryFields.ExpandAll()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Adds a clone of the selected available summary field to every level of the summary chain,
    ''' from the first root down through each group level. Each clone's key is its level's FullPath,
    ''' a backslash and the field key, so a field already present at a level is skipped there, but
    ''' the walk still descends.
    ''' </summary>
    Private Sub btnAddSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSummary.Click
        If tvAvailableSummaryFields.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvAvailableSummaryFields.SelectedNodes(0)
            Dim _NodeSummary As UltraTreeNode = tvSelectedSummaryFields.Nodes(0)
            Do While Not _NodeSummary Is Nothing
                Dim _IsGroup As Boolean = False
                If _NodeSummary.Nodes.Count <> 0 Then
                    If DirectCast(_NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1).Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.GroupField Then

                        _IsGroup = True
                    End If
                End If
                Dim _FieldExist As Boolean = False
                For Each _FoundNode As UltraTreeNode In _NodeSummary.Nodes
                    If _FoundNode.Key = _NodeSummary.FullPath & "\" & _Node.Key Then
                        _FieldExist = True
                        Exit For
                    End If
                Next
                If Not _FieldExist Then


                    Dim _NodeAdd As UltraTreeNode = DirectCast(_Node.Clone, UltraTreeNode)
                    _NodeAdd.Key = _NodeSummary.FullPath & "\" & _NodeAdd.Key
                    _NodeAdd.LeftImages.Clear()
                    _NodeAdd.LeftImages.Add(My.Resources.summary)
                    ' Inserting before the last child keeps the group node last. That group level
                    ' is then visited next.
                    If _IsGroup Then
                        'add before last group
                        _NodeSummary.Nodes.Insert(_NodeSummary.Nodes.Count - 1, _NodeAdd)
                        _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
                    Else
                        _NodeSummary.Nodes.Add(_NodeAdd)
                        ' A level without a trailing group is the deepest one, so the walk ends
                        ' there.
                        _NodeSummary = Nothing
                    End If
                Else
                    If _IsGroup Then
                        _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
                    Else
                        _NodeSummary = Nothing
                    End If

                End If

            Loop
            tvSelectedSummaryFields.ExpandAll()
            ' The available tree keeps its node, and the next node is selected so that repeated
            ' clicks add consecutive fields.
            If _Node.Index + 1 < tvAvailableSummaryFields.Nodes.Count Then
                tvAvailableSummaryFields.Nodes(_Node.Index + 1).Selected = True
            End If


        End If
    End Sub
    ''' <summary>
    ''' Only summary-field nodes can be removed here; a selected group level is ignored. A field is
    ''' removed only from its own level.
    ''' </summary>
    Private Sub btnRemoveSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSummary.Click
        If tvSelectedSummaryFields.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvSelectedSummaryFields.SelectedNodes(0)
            If DirectCast(_Node.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                _Node.Remove()
            End If


        End If
    End Sub
    ''' <summary>
    ''' Runs the same all-levels insertion as btnAddSummary for each available summary field in
    ''' turn.
    ''' </summary>
    Private Sub btnAddSummaryAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSummaryAll.Click
        For Each _Node As UltraTreeNode In tvAvailableSummaryFields.Nodes

            Dim _NodeSummary As UltraTreeNode = tvSelectedSummaryFields.Nodes(0)
            Do While Not _NodeSummary Is Nothing
                Dim _IsGroup As Boolean = False
                If _NodeSummary.Nodes.Count <> 0 Then
                    If DirectCast(_NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1).Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.GroupField Then

                        _IsGroup = True
                    End If
                End If
                Dim _FieldExist As Boolean = False
                For Each _FoundNode As UltraTreeNode In _NodeSummary.Nodes
                    If _FoundNode.Key = _NodeSummary.FullPath & "\" & _Node.Key Then
                        _FieldExist = True
                        Exit For
                    End If
                Next
                If Not _FieldExist Then


                    Dim _NodeAdd As UltraTreeNode = DirectCast(_Node.Clone, UltraTreeNode)
                    _NodeAdd.Key = _NodeSummary.FullPath & "\" & _NodeAdd.Key
                    _NodeAdd.LeftImages.Clear()
                    _NodeAdd.LeftImages.Add(My.Resources.summary)
                    If _IsGroup Then
                        'add before last group
                        _NodeSummary.Nodes.Insert(_NodeSummary.Nodes.Count - 1, _NodeAdd)
                        _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
                    Else
                        _NodeSummary.Nodes.Add(_NodeAdd)
                        _NodeSummary = Nothing
                    End If
                Else
                    If _IsGroup Then
                        _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
                    Else
                        _NodeSummary = Nothing
                    End If

                End If

            Loop
        Next
        tvSelectedSummaryFields.ExpandAll()
        If tvAvailableSummaryFields.Nodes.Count <> 0 Then
            tvAvailableSummaryFields.Nodes(0).Selected = True
        End If

    End Sub
    ''' <summary>
    ''' Clears every summary field from the selected level. When a summary field is selected, its
    ''' parent level is cleared instead. Group levels below are kept.
    ''' </summary>
    Private Sub btnRemoveSummaryAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSummaryAll.Click
        If tvSelectedSummaryFields.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvSelectedSummaryFields.SelectedNodes(0)

            'Remove Summary fields from low to top.
            If DirectCast(_Node.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                _Node = _Node.Parent
            End If
            ' The loop walks backwards so that removals do not skip the sibling that slides into a
            ' removed slot.
            For _index As Int16 = _Node.Nodes.Count - 1 To 0 Step -1
                Dim _NodeSubGroup As UltraTreeNode = _Node.Nodes(_index)
                If DirectCast(_NodeSubGroup.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                    _NodeSubGroup.Remove()
                End If
            Next


        End If
    End Sub
    ''' <summary>
    ''' Moves a summary field one place up within its level. Summary fields come before the group
    ''' node, so moving up never crosses a group.
    ''' </summary>
    Private Sub btnSummaryUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummaryUp.Click
        If tvSelectedSummaryFields.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvSelectedSummaryFields.SelectedNodes(0)
            If DirectCast(_Node.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                If _Node.Index > 0 Then
                    Dim _NodeParent As UltraTreeNode = _Node.Parent
                    Dim _Index As Int16 = _Node.Index
                    _Node.Remove()
                    _NodeParent.Nodes.Insert(_Index - 1, _Node)
                End If

            End If
        End If


    End Sub
    Private Sub btnSummaryDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummaryDown.Click
        If tvSelectedSummaryFields.SelectedNodes.Count <> 0 Then
            Dim _Node As UltraTreeNode = tvSelectedSummaryFields.SelectedNodes(0)
            If DirectCast(_Node.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                ' A field moves down only when its next sibling is also a summary field. With [s1,
                ' s2, G], s2 stays put, so the group node remains last.
                If _Node.Index < _Node.Parent.Nodes.Count - 1 AndAlso DirectCast(_Node.Parent.Nodes(_Node.Index + 1).Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                    Dim _NodeParent As UltraTreeNode = _Node.Parent
                    Dim _Index As Int16 = _Node.Index
                    _Node.Remove()
                    _NodeParent.Nodes.Insert(_Index + 1, _Node)
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds a new ReportDocument from the wizard's choices and closes the form with OK. Each
    ''' level of the summary chain gets Sum fields in the current section's footer; a trailing group
    ''' level becomes a nested Band, and the last level receives the Detail section with every
    ''' selected column.
    ''' </summary>
    Private Sub CreateReportDesign()

        Me.ReportDocument = New ReportDocument()
        Me.ReportDocument.DefineDefaultReport(txtReportName.Text, m_Connection, m_SQL)


        ' The walk starts at the first top-level summary node, whose footer is the report design
        ' itself.
        Dim _NodeSummary As UltraTreeNode = tvSelectedSummaryFields.Nodes(0)
        Dim _Detail As Detail = Nothing
        Dim _prevSection As SegmentBase = Nothing
        Dim _Section As SegmentBase = Me.ReportDocument.Design



        ' Counts the levels visited: the first group band is created while _Tab is 0, so the n-th
        ' group header is indented (n-1)*20.
        Dim _Tab As Integer = 0
        Do While Not _NodeSummary Is Nothing
            'add the summery fields to the footer
            For Each _Node As UltraTreeNode In _NodeSummary.Nodes
                If DirectCast(_Node.Tag, ReportDesignField).FieldType = ReportDesignField.ReportDesignFieldTypeEnum.SummaryField Then
                    Dim _fieldData As ReportDesignField = CType(_Node.Tag, ReportDesignField)
                    ' For FieldName "Amount" the key is "SumOf_Amount".
                    Dim _Key As String = "SumOf_" & _fieldData.FieldName
                    'to add the summary fields to the footer.
                    Dim orgField As New SummaryField(_Section.Footer.SubAreas.Item(0), ReportTypes.FieldSummaryTypeEnum.Sum, _fieldData.FieldName, _Key, _Section.Name)
                    _Section.Footer.SubAreas(0).DisplayObjects.add(orgField)

                End If

            Next
            ' The next level is the last child only when it is a group field; otherwise this level
            ' is the deepest and gets the detail section.
            If _NodeSummary.Nodes.Count <> 0 Then
                _NodeSummary = _NodeSummary.Nodes(_NodeSummary.Nodes.Count - 1)
                If DirectCast(_NodeSummary.Tag, ReportDesignField).FieldType <> ReportDesignField.ReportDesignFieldTypeEnum.GroupField Then
                    _NodeSummary = Nothing
                End If
            Else
                _NodeSummary = Nothing
            End If
            If _NodeSummary Is Nothing Then
                'Create the detail section.
                _Detail = New Detail(_Section)
                'add sub section to detail
                _Section.Details.Add(_Detail)
                _Detail.SubAreas.Add(New SubArea(_Detail))
                ' The starting height of one line is 15; AssignDetailDisplayObjectPositions adds
                ' 20 for each extra line it wraps to.
                _Detail.SubAreas.Item(0).Height = 15

                For Each _Node As UltraTreeNode In tvSelected.Nodes
                    Dim _fieldData As ReportDesignField = CType(_Node.Tag, ReportDesignField)
                    Dim _textField As DataField = New DataField(_Detail.SubAreas.Item(0), _fieldData.FieldName, _fieldData.FieldDataType, _fieldData.FieldName)
                    ' Any nonzero FieldIsRtf value marks the column as RTF.
                    _textField.isRTF = _fieldData.FieldIsRtf <> 0
                    'add the field columns in the detail section.
                    _Detail.SubAreas(0).DisplayObjects.add(_textField)

                    'add Title to the page header for the column.
                    Dim _fieldTitle As TextField = New TextField(Me.ReportDocument.Design.Header.SubAreas(0), "")
                    ' The page-header title is linked to its detail column by name, which ties
                    ' each title to its column.
                    _fieldTitle.LinkedDetailField = _textField.Name
                    _fieldTitle.DataValue = _fieldData.FieldName
                    _fieldTitle.TextDecoration = ReportTypes.TextDecorationEnum.Underline
                    _fieldTitle.FontWeight = System.Windows.FontWeights.Bold

                    'add the fields in the pageheader
                    Me.ReportDocument.Design.PageHeader.SubAreas(0).DisplayObjects.add(_fieldTitle)
                Next
            Else
                'Create the groups and detail section.
                _prevSection = _Section
                ' This group level's field names the band's data column and supplies the header's
                ' data field.
                Dim _fieldData As ReportDesignField = CType(_NodeSummary.Tag, ReportDesignField)

                'Create the group section.
                _Section = New Band("", _prevSection)
                ' The band is nested in the previous section, and it becomes the current section
                ' for the next pass, so groups nest in chain order.
                _prevSection.AddBand(_Section)
                CType(_Section, Band).BandDataColumn = _fieldData.FieldName
                CType(_Section, Band).KeepTogether = False
                CType(_Section, Band).NewPage = False
                _Section.Header.SubAreas.Add(New SubArea(_Section.Header))
                _Section.Footer.SubAreas.Add(New SubArea(_Section.Footer))

                Dim _textField As DataField = New DataField(_Section.Header.SubAreas.Item(0), "", _fieldData.FieldDataType, _fieldData.FieldName)
                _textField.HorizOffset = _Tab * 20
                _textField.TextDecoration = ReportTypes.TextDecorationEnum.Underline

                _Section.Header.SubAreas(0).DisplayObjects.add(_textField)
            End If
            _Tab += 1
        Loop

        ' Section banding uses the column chosen in optSection and the description column's text.
        Me.ReportDocument.Design.asReport.SectionBandColumn = Me.optSection.Value
        Me.ReportDocument.Design.asReport.SectionBandDescriptionColumn = cboSectionDescription.Text

        'reset coordinates of the text fields in the report.
        AssignDetailDisplayObjectPositions()
        AssignPageHeaderFieldPositions()
        AssignSummaryFieldPositions()
        ' Sort order comes from the order-by selection control.
        Me.ReportDocument.Design.OrderBy = AnalysisFieldSelectOrderBy.GetOrderByFields
        ' The report-level header and footer are hidden through constant False formulas.
        Me.ReportDocument.Design.Header.Visible = New BooleanFormula(Me.ReportDocument.Design.Header, "Visible", False)
        Me.ReportDocument.Design.Footer.Visible = New BooleanFormula(Me.ReportDocument.Design.Footer, "Visible", False)
        ' DialogResult is set to OK before Close, so the caller can read ReportDocument.
        Me.DialogResult = DialogResult.OK
        Me.Close()


    End Sub

    ''' <summary>
    ''' Lays out the detail fields left to right in rows, starting past the group indentation. A
    ''' field wraps to a new row 20 lower, adding 20 to the sub-area height, when its width plus a
    ''' 20 gap would pass the page width. With 2 bands, a page width of 500 and widths 200, 200 and
    ''' 100, the first two go at 40 and 260, and the third wraps to 40 on the next row.
    ''' </summary>
    Private Sub AssignDetailDisplayObjectPositions()
        Dim _DetailSegment As Detail = GetReportDetailSegmentDesign()
        Dim _bandcount As Integer = GetReportBandCount()
        'Every new band moves the Textbox position over one band space, so move it over to be below the band headers.
        Dim _horizOffset As Integer = _bandcount * 20
        Dim _vertOffset As Integer = 0
        For Each subArea As SubArea In _DetailSegment.SubAreas
            For Each _DisplayObject As DisplayObject In subArea.DisplayObjects
                'check if you fields can fit on the same line, if not moved to the next line.
                If _horizOffset + _DisplayObject.Width + 20 > Me.ReportDocument.Design.PageWidth Then
                    'Moved to the below the band headers.
                    _horizOffset = _bandcount * 20
                    ' The vertical offset grows by one line for each wrap and is never reset
                    ' inside the loop.
                    _vertOffset += 20
                    'increase the section height by 1 line.
                    subArea.Height += 20
                End If
                _DisplayObject.HorizOffset = _horizOffset
                _DisplayObject.VertOffset = _vertOffset
                'allowance of 20 between the fields in a order by grouping
                'and one tab between each of the groups
                _horizOffset += _DisplayObject.Width + 20
            Next
        Next


    End Sub

End Class
