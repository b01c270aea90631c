' Builds the letter wizard's address, grouping, template and file-choice steps, and a small dialog
' that edits a report design's order-by fields. GetComunicationInfos fills a grid of predefined
' addresses from the distinct base tables in SQLSchemaInfo and keeps a keyed list that the grid's
' selection handler reads back. The selected-groups tree is kept as one chain in which each level
' has at most one child, so the deepest node is the last grouping level. Adding, removing and
' moving groups all depend on that shape through GetLastGroupNode. frmOrderByWizard must be opened
' through Display, which stores the design that the OK button later writes to.
Imports Infragistics.Win.Misc
Imports Infragistics
Imports Infragistics.Excel
Imports System.Data.SqlClient

Partial Public Class frmLetterWizard
    Inherits Tortenix.CoreV4.frmBase

    '*
    '* Common for all Wizard Forms
    '*
    Friend WithEvents chkAllowPublish As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoTemplate As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNoTemplate As System.Windows.Forms.RadioButton
    Friend WithEvents pnlTemplate As System.Windows.Forms.Panel
    Friend WithEvents txtTemplate As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlNewDefinition As System.Windows.Forms.Panel
    Friend WithEvents rdoNewLetter As System.Windows.Forms.RadioButton
    Friend WithEvents pnlExistingLetter As System.Windows.Forms.Panel
    Friend WithEvents txtExistingLetter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoExistingLetter As System.Windows.Forms.RadioButton
    Friend WithEvents txtLetterName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLetterName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DocumentDefinitions As Tortenix.CoreV4.DocumentDefinitions
    Friend WithEvents DocumentDefinitionTemplates As Tortenix.CoreV4.DocumentDefinitions

    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

#Region " CommunicationInfos "

    ''' <summary>
    ''' Maps the integer key held in the grid's hidden second column to its CommunicationInfo;
    ''' GetComunicationInfos rebuilds it and dgPredefinedAddresses_AfterSelectChange reads it.
    ''' </summary>
    Private CommunicationInfoList As Dictionary(Of Integer, CoreV4.CommunicationInfo)
    ''' <summary>
    ''' Does nothing unless DashboardBaseAssembly is loaded, so in that case the list and the grid
    ''' keep whatever they held before.
    ''' </summary>
    Private Sub GetComunicationInfos()
        Dim DashboardSelect As DataTable = New DataTable
        If Not CoreV4.Common.DashboardBaseAssembly Is Nothing Then
            DashboardSelect = New DataTable
            DashboardSelect.Columns.Add(New DataColumn("Description"))
            DashboardSelect.Columns.Add(New DataColumn("CommInfoIdx", GetType(Integer)))

            ' Gathers the distinct, non-null BaseTableName values in first-seen order; for
            ' example, rows A, null, B, A give the list A, B.
            Dim Baselist As New List(Of String)
            For Each RD As DataRow In SQLSchemaInfo.Rows
                If Not RD("BaseTableName") Is DBNull.Value Then
                    If Not Baselist.Contains(RD("BaseTableName")) Then
                        Baselist.Add(RD("BaseTableName"))
                    End If
                End If
            Next

            CommunicationInfoList = New Dictionary(Of Integer, CoreV4.CommunicationInfo)

            Dim CommInfoIdx As Integer = 0
            For Each BaseTable As String In Baselist
                ' A new instance is created for each base table and called through late binding on
                ' Object, so GetCommunicationInfo is resolved at run time; a Nothing result simply
                ' skips that source.
                Dim CIObj As Object = CoreV4.Common.DashboardBaseAssembly.CreateInstance("Tortenix.Dashboard.DashboardCommunicationInfo")
                Dim cis As List(Of CoreV4.CommunicationInfo)
                cis = CIObj.GetCommunicationInfo(BaseTable)


                If Not cis Is Nothing Then
                    For Each ci As CoreV4.CommunicationInfo In cis
                        ' Dictionary.Add throws on a duplicate key, so one counter is shared by
                        ' both sources and the outer loop; if table A yields two dashboard infos
                        ' (0, 1) and one plugin info (2), table B starts at 3.
                        CommunicationInfoList.Add(CommInfoIdx, ci)
                        DashboardSelect.Rows.Add(New Object() {ci.Description, CommInfoIdx})
                        CommInfoIdx += 1
                    Next
                End If

                cis = Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo(BaseTable)
                If Not cis Is Nothing Then
                    For Each ci As CoreV4.CommunicationInfo In cis
                        CommunicationInfoList.Add(CommInfoIdx, ci)
                        DashboardSelect.Rows.Add(New Object() {ci.Description, CommInfoIdx})
                        CommInfoIdx += 1
                    Next
                End If

            Next


            ' The view sorts rows by Description, so a row's position in the grid need not match
            ' its key; this is why the key travels in the hidden column instead of the row index
            ' being used.
            dgPredefinedAddresses.DataSource = New DataView(DashboardSelect, "", "Description", DataViewRowState.CurrentRows)
            dgPredefinedAddresses.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            dgPredefinedAddresses.DisplayLayout.Bands(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            dgPredefinedAddresses.DisplayLayout.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            dgPredefinedAddresses.DisplayLayout.Bands(0).ColHeadersVisible = False
            dgPredefinedAddresses.DisplayLayout.Bands(0).Columns(1).Hidden = True
            ' Selects the first row as a default choice when any address exists.
            If dgPredefinedAddresses.Rows.Count <> 0 Then
                dgPredefinedAddresses.Rows(0).Selected = True
            End If

            ' With zero or one address the option gets singular wording.
            If dgPredefinedAddresses.Rows.Count < 2 Then
                rdoPreset.Text = "Use predefined address"
            End If
        End If
    End Sub

    Private Sub dgPredefinedAddresses_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles dgPredefinedAddresses.AfterSelectChange
        ' Changing the selection can leave nothing selected, and the lookup below needs a selected
        ' row.
        If dgPredefinedAddresses.Selected.Rows.Count = 0 Then
            Exit Sub
        End If

        lblPredefinedAddress.Text = "Letters will be created for '" & dgPredefinedAddresses.Selected.Rows(0).Cells(0).Value & "'"
        ' Cell 1 holds the key written by GetComunicationInfos, so this lookup only matches when
        ' the grid was bound by that same call.
        Dim CommInfo As CoreV4.CommunicationInfo = CommunicationInfoList(dgPredefinedAddresses.Selected.Rows(0).Cells(1).Value)

        ' The combine option shows only when both PostCode and County are non-empty; if either is
        ' empty there is nothing to combine.
        chkCombineCountyPostCode.Visible = Not ((CommInfo.PostCode = "") Or (CommInfo.County = ""))
        chkIncludeCountry.Visible = (CommInfo.Country <> "")
        chkIncludeJobTitle.Visible = (CommInfo.JobTitle <> "")

    End Sub
#End Region

    Private Sub tcWizard_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcWizard.SelectedTabChanged
        ' The Letters ribbon group is shown only while the LetterContent tab is active and hidden
        ' on every other tab.
        Select Case tcWizard.SelectedTab.Key
            Case "LetterContent"
                tbManager.Ribbon.Tabs("Home").Groups("Letters").Visible = True
            Case Else
                tbManager.Ribbon.Tabs("Home").Groups("Letters").Visible = False
        End Select

    End Sub

#Region " Behaviors "


    ''' <summary>
    ''' Hides the group panel when letters are made per record; it is shown for the other choice.
    ''' </summary>
    Private Sub rdoEachRecord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEachRecord.CheckedChanged
        If rdoEachRecord.Checked Then
            pnlLetterGroup.Visible = False
        Else
            pnlLetterGroup.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The group panel can be visible yet still disabled; only the by-group choice enables it.
    ''' </summary>
    Private Sub rdoByGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoByGroup.CheckedChanged
        If rdoByGroup.Checked Then
            pnlLetterGroup.Enabled = True
        Else
            pnlLetterGroup.Enabled = False
        End If

    End Sub

    Private Sub chkAllowPublish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowPublish.CheckedChanged
        If chkAllowPublish.Checked Then
            pnlSection.Visible = True
        Else
            pnlSection.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Returns the names of columns whose type is one of the listed numeric, character, string or
    ''' DateTime types, in table order; Boolean, Guid, byte-array and other types are left out.
    ''' </summary>
    Private Function GetColumnList() As List(Of String)
        Dim list As List(Of String) = New List(Of String)
        For Each col As DataColumn In DataSource.Table.Columns
            '*
            '*-- http://msdn.microsoft.com/en-us/library/ze0tstk6.aspx?appid=dev10IDEF1&l=EN-US&k=k(EnvDTE.Column.DataTypeAsString);k(DevLang-TSQL)&rd=true
            '*
            If (col.DataType Is GetType(System.Byte) Or _
                col.DataType Is GetType(System.Char) Or _
                col.DataType Is GetType(System.DateTime) Or _
                col.DataType Is GetType(System.Decimal) Or _
                col.DataType Is GetType(System.Double) Or _
                col.DataType Is GetType(System.Int16) Or _
                col.DataType Is GetType(System.Int32) Or _
                col.DataType Is GetType(System.Int64) Or _
                col.DataType Is GetType(System.SByte) Or _
                col.DataType Is GetType(System.Single) Or _
                col.DataType Is GetType(System.String) Or _
                col.DataType Is GetType(System.UInt16) Or _
                col.DataType Is GetType(System.UInt32) Or _
                col.DataType Is GetType(System.UInt64)) Then
                list.Add(col.ColumnName)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Shared by three radio buttons, and a change fires once for the button being cleared and once
    ''' for the one being set, so the code reads the current state of all of them rather than the
    ''' sender. The templates list is loaded on first display only, with DocumentsLoadedTemplates
    ''' preventing repeated loads.
    ''' </summary>
    Private Sub rdoNoTemplate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTemplate.CheckedChanged, rdoNoTemplate.CheckedChanged, rdoDocumentDefinitionTemplates.CheckedChanged
        If rdoNoTemplate.Checked Then
            pnlTemplate.Visible = False
            DocumentDefinitionTemplates.Visible = False
        Else
            If rdoTemplate.Checked Then
                pnlTemplate.Visible = True
                DocumentDefinitionTemplates.Visible = False
            Else
                pnlTemplate.Visible = False
                DocumentDefinitionTemplates.Visible = True

                If DocumentsLoadedTemplates = False Then
                    DocumentDefinitionTemplates.Display(CoreV4.DocumentDefinitions.enumFilterType.Templates)
                    DocumentsLoadedTemplates = True
                End If
            End If
        End If

    End Sub

    Private Sub btnTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplate.Click
        Dim DashboardPath As String
        If Not CoreV4.Common.DashboardBaseAssembly Is Nothing Then
            ' With the dashboard assembly loaded, the folder is named by Product.Key under
            ' CommonApplicationData\Tortenix; otherwise a fixed folder name is used. The dialog
            ' then opens in its SavedDefinitions subfolder.
            DashboardPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & CoreV4.Common.Product.Key
        Else
            DashboardPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
        End If

        Dim od As OpenFileDialog = New OpenFileDialog()
        od.Filter = "Templates|*.tplx"
        od.InitialDirectory = DashboardPath & "\SavedDefinitions"
        If od.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtTemplate.Text = od.FileName
        End If
    End Sub

#End Region

#Region " GroupBy Methods "

    Private Sub btnAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGroup.Click
        AddAvailableGroup()
    End Sub

    Private Sub btnRemoveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGroup.Click
        RemoveSelectedGroup()
    End Sub

    Private Sub btnAddGroupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGroupAll.Click
        ' Always takes Nodes(0), because each Remove shrinks the collection; each node becomes the
        ' child of the previous one, so the whole list turns into one chain in its current order.
        Do Until tvAvailableGroups.Nodes.Count = 0
            Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = tvAvailableGroups.Nodes(0)
            node.Remove()
            If tvSelectedGroups.Nodes.Count <> 0 Then
                GetLastGroupNode.Nodes.Add(node)
            Else
                tvSelectedGroups.Nodes.Add(node)
            End If
        Loop
        tvSelectedGroups.ExpandAll()
        tvAvailableGroups.RefreshSort()
    End Sub

    Private Sub btnRemoveGroupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveGroupAll.Click
        ' Detaches the deepest node each time and returns it to the available list, working upward
        ' until GetLastGroupNode finds the chain empty.
        Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = GetLastGroupNode()
        Do Until node Is Nothing
            node.Remove()
            tvAvailableGroups.Nodes.Add(node)
            node = GetLastGroupNode()
        Loop
        tvAvailableGroups.RefreshSort()
    End Sub

    Private Sub tvAvailableGroups_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvAvailableGroups.MouseDoubleClick
        ' Double-clicks within 25 pixels of the right edge are ignored, so clicks in that strip do
        ' not move a group.
        If e.X >= tvAvailableGroups.Width - 25 Then Exit Sub
        AddAvailableGroup()
    End Sub

    Private Sub tvSelectedGroups_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSelectedGroups.MouseDoubleClick
        If e.X >= tvSelectedGroups.Width - 25 Then Exit Sub
        RemoveSelectedGroup()
    End Sub

    ''' <summary>
    ''' Swaps the selected node with its parent in the chain. For A&gt;B&gt;C with B selected, C
    ''' moves under A, A moves under B, and B goes to the root, giving B&gt;A&gt;C; a root node
    ''' stays where it is.
    ''' </summary>
    Private Sub btnGroupUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupUp.Click
        Dim Parent As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim LastParent As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim ChildNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        If tvSelectedGroups.SelectedNodes.Count = 0 Then
            Exit Sub
        End If

        Dim ActiveNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvSelectedGroups.SelectedNodes(0)
        LastParent = ActiveNode.Parent
        If LastParent Is Nothing Then
            'The TopMost so return
            Exit Sub
        End If

        ' The node must be detached before its parent is added beneath it, or the parent would be
        ' placed inside its own subtree.
        ActiveNode.Remove()

        Parent = LastParent.Parent
        'Move Child Nodes For The Selected Node
        If ActiveNode.Nodes.Count <> 0 Then
            ' A chain node has at most one child, so moving Nodes(0) carries the whole lower chain
            ' along.
            ChildNode = ActiveNode.Nodes(0)
            ChildNode.Remove()
            LastParent.Nodes.Add(ChildNode)
        End If

        LastParent.Remove()
        ActiveNode.Nodes.Add(LastParent)

        If Parent Is Nothing Then
            tvSelectedGroups.Nodes.Add(ActiveNode)
        Else
            Parent.Nodes.Add(ActiveNode)
        End If
        ActiveNode.Selected = True
        tvSelectedGroups.ExpandAll()

    End Sub


    ''' <summary>
    ''' Swaps the selected node with its single child. For A&gt;B&gt;C with A selected, C moves
    ''' under A, B takes A's place at the root, and A goes under B, giving B&gt;A&gt;C; the deepest
    ''' node has no child, so nothing happens.
    ''' </summary>
    Private Sub btnGroupDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupDown.Click
        Dim ParentNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim OldChildNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim NewChildNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        If tvSelectedGroups.SelectedNodes.Count = 0 Then
            Exit Sub
        End If

        Dim ActiveNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvSelectedGroups.SelectedNodes(0)

        If ActiveNode.Nodes.Count <> 0 Then
            OldChildNode = ActiveNode.Nodes(0)
            'Move Child To The New Group
            If OldChildNode.Nodes.Count <> 0 Then
                ' The grandchild is detached first so it stays below the active node once the two
                ' swap places.
                NewChildNode = OldChildNode.Nodes(0)
                NewChildNode.Remove()
            End If
            OldChildNode.Remove()

            If Not NewChildNode Is Nothing Then
                ActiveNode.Nodes.Add(NewChildNode)
            End If

            ParentNode = ActiveNode.Parent
            ActiveNode.Remove()

            If ParentNode Is Nothing Then
                tvSelectedGroups.Nodes.Add(OldChildNode)
            Else
                ParentNode.Nodes.Add(OldChildNode)
            End If
            'New Group
            OldChildNode.Nodes.Add(ActiveNode)
            ActiveNode.Selected = True
            tvSelectedGroups.ExpandAll()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Moves every selected available node to the end of the chain, in selection order, each
    ''' nesting under the node added before it. It then selects the first remaining node so the next
    ''' add has a target.
    ''' </summary>
    Private Sub AddAvailableGroup()
        Do Until tvAvailableGroups.SelectedNodes.Count = 0
            Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = tvAvailableGroups.SelectedNodes(0)
            node.Remove()
            If tvSelectedGroups.Nodes.Count <> 0 Then
                GetLastGroupNode.Nodes.Add(node)
            Else
                tvSelectedGroups.Nodes.Add(node)
            End If
        Loop
        tvSelectedGroups.ExpandAll()
        If tvAvailableGroups.Nodes.Count <> 0 Then
            tvAvailableGroups.Nodes(0).Selected = True
        End If
        tvAvailableGroups.RefreshSort()
    End Sub


    ''' <summary>
    ''' Splices the selected node out of the chain: its single child moves up to the node's parent,
    ''' or to the root, and the node returns to the available list. For A&gt;B&gt;C, removing B
    ''' gives A&gt;C.
    ''' </summary>
    Private Sub RemoveSelectedGroup()
        Dim Parent As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim ChildNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        If tvSelectedGroups.SelectedNodes.Count <> 0 Then
            Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = tvSelectedGroups.SelectedNodes(0)
            Parent = node.Parent

            If node.Nodes.Count <> 0 Then
                ChildNode = node.Nodes(0)
                ChildNode.Remove()
                ' The child is added beside the node before the node is removed; removing the node
                ' afterwards leaves the child as the only node at that level.
                If Parent Is Nothing Then
                    tvSelectedGroups.Nodes.Add(ChildNode)
                Else
                    Parent.Nodes.Add(ChildNode)
                End If
            End If

            node.Remove()
            tvAvailableGroups.Nodes.Add(node)
        End If

        ' Selection falls to the promoted child, otherwise the former parent, otherwise the first
        ' root node, so later up, down or remove clicks have a target.
        If Not ChildNode Is Nothing Then
            ChildNode.Selected = True
        ElseIf Not Parent Is Nothing Then
            Parent.Selected = True
        ElseIf tvSelectedGroups.Nodes.Count <> 0 Then
            tvSelectedGroups.Nodes(0).Selected = True
        End If

        tvAvailableGroups.RefreshSort()

    End Sub


    ''' <summary>
    ''' Follows first children from the first root node down to the deepest node; it relies on the
    ''' chain shape and returns Nothing when no group is selected.
    ''' </summary>
    Private Function GetLastGroupNode() As Infragistics.Win.UltraWinTree.UltraTreeNode
        If tvSelectedGroups.Nodes.Count <> 0 Then
            Dim node As Infragistics.Win.UltraWinTree.UltraTreeNode = tvSelectedGroups.Nodes(0)
            Do Until node.Nodes.Count = 0
                node = node.Nodes(0)
            Loop
            Return node
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " Datapaths and Datasource "

    ''' <summary>
    ''' The letter-name box and its label follow the new-letter choice together with its panel.
    ''' </summary>
    Private Sub rdoNewLetter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNewLetter.CheckedChanged
        If rdoNewLetter.Checked Then
            pnlNewDefinition.Visible = True
            txtLetterName.Visible = True
            lblLetterName.Visible = True
        Else
            pnlNewDefinition.Visible = False
            txtLetterName.Visible = False
            lblLetterName.Visible = False
        End If

    End Sub

    Private Sub rdoExistingLetter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoExistingLetter.CheckedChanged
        If rdoExistingLetter.Checked Then
            pnlExistingLetter.Visible = True
        Else
            pnlExistingLetter.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' This runs whether the button is being checked or cleared, and it hides both panels each
    ''' time.
    ''' </summary>
    Private Sub rdoDocumentManager_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDocumentManager.CheckedChanged
        pnlExistingLetter.Visible = False
        pnlNewDefinition.Visible = False
    End Sub

    Private Sub btnExistingLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExistingLetter.Click
        Dim DashboardPath As String
        If Not CoreV4.Common.DashboardBaseAssembly Is Nothing Then
            DashboardPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & CoreV4.Common.Product.Key
        Else
            DashboardPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
        End If

        Dim od As OpenFileDialog = New OpenFileDialog()
        ' Same folder rule as the template picker, but it filters for letter files instead of
        ' template files.
        od.Filter = "Letters|*.ltrx"
        od.InitialDirectory = DashboardPath & "\SavedDefinitions"
        If od.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtExistingLetter.Text = od.FileName
        End If

    End Sub

#End Region

End Class

''' <summary>
''' Edits the OrderBy of the report design passed to Display.
''' </summary>
Public Class frmOrderByWizard

    Private m_Design As InsightReportBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Fills the available fields only when the source is a DataSet, using the table named by
    ''' Design.DataMember or the first table when that name is empty. A missing table shows an
    ''' error, but the dialog still opens with the design's current order-by fields loaded.
    ''' </summary>
    Public Function Display(ByVal Design As InsightReportBase, ByVal DataSource As Object) As DialogResult
        m_Design = Design

        'Load Available Columns For Order By From Datasource
        AnalysisFieldSelectOrderBy.ClearAvailableFields()
        If TypeOf DataSource Is DataSet Then
            Dim Datamember As String = Design.DataMember
            ' If DataMember is empty, the first table's own name is used, so the Contains check
            ' below succeeds.
            If Datamember = "" Then Datamember = CType(DataSource, DataSet).Tables(0).TableName
            If CType(DataSource, DataSet).Tables.Contains(Datamember) Then
                For Each C As System.Data.DataColumn In CType(DataSource, DataSet).Tables(Datamember).Columns
                    AnalysisFieldSelectOrderBy.AddAvailableField(Datamember, C.ColumnName)
                Next
            Else
                CoreV4.CoreFunctions.ShowErrorMessage("The Datamember for this report cannot be found in the Datasource", "Display Datasource Fields")
            End If
        End If
        AnalysisFieldSelectOrderBy.LoadOrderByFields(Design.OrderBy)

        Return MyBase.ShowDialog()
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves the stored design's OrderBy unchanged.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Writes the chosen fields back to the design stored by Display, so OK needs Display to
        ' have run first.
        m_Design.OrderBy = AnalysisFieldSelectOrderBy.GetOrderByFields
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


End Class
