' Builds a tree of the fields a chart can draw on and lets the user drag a field's name out of it,
' inside a toolbar-driven dialog. Initialise stores the data source, report design and chart data,
' clears the modified flag and then fills the tree. The tree has four groups: database columns
' from a DataSet table, local fields, formula fields, and summary and text fields collected
' recursively from the report's areas and child bands. Each field node carries a NodeInfo with its
' kind, .NET type and name, and dragging a selected node hands only that name to the drop target.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4

Public Class frmChartDataEditor


    ''' <summary>
    ''' Backing flag for Modified; set it through the property so the toolbar tool state follows it.
    ''' </summary>
    Private m_Modified As Boolean
    ''' <summary>
    ''' Held as Object; only a DataSet contributes database fields, and any other value leaves that
    ''' group empty.
    ''' </summary>
    Private m_Datasource As Object
    Private m_Design As InsightReportBase
    Private m_ChartData As Chart.ChartData

    Public ReadOnly Property Datasource() As Object
        Get
            Return m_Datasource
        End Get
    End Property

    Public ReadOnly Property Design() As InsightReportBase
        Get
            Return m_Design
        End Get
    End Property

    Public ReadOnly Property ChartData() As Chart.ChartData
        Get
            Return m_ChartData
        End Get
    End Property

    ''' <summary>
    ''' The setter keeps the enabled state of the "SaveAndClose" toolbar tool equal to the flag, so
    ''' the form's toolbar must already exist before the property is assigned.
    ''' </summary>
    Private Property Modified As Boolean
        Set(value As Boolean)
            m_Modified = value
            Select Case m_Modified
                Case True
                    tbManager.Tools.Item("SaveAndClose").SharedProps.Enabled = True
                Case False
                    tbManager.Tools.Item("SaveAndClose").SharedProps.Enabled = False
            End Select
        End Set
        Get
            Return m_Modified
        End Get
    End Property

    ''' <summary>
    ''' Call this before showing the form: BuildFieldList reads Design and Datasource, and it
    ''' dereferences Design and its PrimaryReport without checks.
    ''' </summary>
    Public Sub Initialise(Datasource As Object, Design As InsightReportBase, ChartData As Chart.ChartData)
        m_Datasource = Datasource
        m_Design = Design
        m_ChartData = ChartData
        Modified = False
        BuildFieldList()
    End Sub

    ''' <summary>
    ''' Disables the save tool directly on load, whatever Modified currently holds.
    ''' </summary>
    Private Sub frmFormulaEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        tbManager.Tools.Item("SaveAndClose").SharedProps.Enabled = False
    End Sub

    ''' <summary>
    ''' Both branches close the form; the DialogResult set beforehand is what the caller receives.
    ''' </summary>
    Private Sub tbManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "SaveandClose"
                Modified = False
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case "Close"
                If Modified Then
                    ' Only Yes changes the result to OK; No and Cancel leave DialogResult as it
                    ' was, and the form still closes below.
                    Select Case CoreFunctions.Prompt("Save Changes?", "Save Changes", MessageBoxButtons.YesNoCancel)
                        Case DialogResult.Yes
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        Case Else
                            'Do Nothing
                    End Select
                Else
                    ' With no changes, closing reports Cancel.
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
                Me.Close()
        End Select
    End Sub


    ''' <summary>
    ''' Clears both the nodes and the root columns first, so calling it again rebuilds the tree from
    ''' scratch rather than appending.
    ''' </summary>
    Private Sub BuildFieldList()
        tvFieldExplorer.Nodes.Clear()

        Dim crsColumnSet As UltraTreeColumnSet
        crsColumnSet = tvFieldExplorer.ColumnSettings.RootColumnSet
        crsColumnSet.Columns.Clear()
        tvFieldExplorer.Indent = 15

        Dim scCol As UltraTreeNodeColumn

        tvFieldExplorer.Override.SelectionType = SelectType.ExtendedAutoDrag
        tvFieldExplorer.Override.SelectionType = SelectType.SingleAutoDrag

        tvFieldExplorer.ColumnSettings.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        tvFieldExplorer.ColumnSettings.CellAppearance.BorderColor = System.Drawing.SystemColors.Control
        tvFieldExplorer.ColumnSettings.LabelPosition = NodeLayoutLabelPosition.None

        ' The tree has a single "Name" column, sized to half the form width; an 801-pixel form
        ' gives 400.5, which becomes 400 when converted to the integer width.
        scCol = crsColumnSet.Columns.Add("Name")
        scCol.DataType = GetType(String)
        scCol.LayoutInfo.PreferredCellSize = New System.Drawing.Size(Me.Width / 2, 0)
        scCol.AllowCellEdit = AllowCellEdit.Full
        tvFieldExplorer.ColumnSettings.AutoFitColumns = AutoFitColumns.None

        scCol.SortType = SortType.None

        Dim rnDBFields As UltraTreeNode

        rnDBFields = tvFieldExplorer.Nodes.Add("__DatabaseFields", "Database Fields")
        rnDBFields.SetCellValue(scCol, "Database Fields")

        ' Database fields come from the table named by the design's DataMember, or the first table
        ' when DataMember is empty.
        If TypeOf (Datasource) Is DataSet Then
            Dim s As String
            s = Design.DataMember
            If s = "" Then s = CType(Datasource, DataSet).Tables(0).TableName
            ' When the named table is missing, an error is shown but the group node remains and
            ' the other groups are still built.
            If CType(Datasource, DataSet).Tables.Contains(s) Then
                Dim nodNewNode As UltraTreeNode
                For Each colColumn As DataColumn In CType(Datasource, DataSet).Tables(s).Columns
                    nodNewNode = rnDBFields.Nodes.Add(colColumn.ColumnName)
                    ' The Tag records the column's own DataType, so consumers can tell numeric
                    ' columns from text without re-reading the DataSet.
                    nodNewNode.Tag = New NodeInfo(NodeTypeEnum.DataField, colColumn.DataType, colColumn.ColumnName)
                    nodNewNode.SetCellValue(scCol, colColumn.ColumnName)
                    nodNewNode.LeftImages.Add(My.Resources.Database)
                Next
            Else
                CoreFunctions.ShowErrorMessage("The Datamember for this report cannot be found in the Datasource", "Display Datasource Fields")
            End If
        End If


        Dim rnLocalFields As UltraTreeNode

        rnLocalFields = tvFieldExplorer.Nodes.Add("__LocalFields", "Local Fields")
        rnLocalFields.SetCellValue(scCol, "Local Fields")

        ' Local field names are the dictionary keys, used as node key, displayed text and drag
        ' data alike.
        For Each s As String In Design.PrimaryReport.asReport.LocalFieldDefinitions.Keys
            Dim nodNewNode As UltraTreeNode
            nodNewNode = rnLocalFields.Nodes.Add(s)
            nodNewNode.Tag = New NodeInfo(NodeTypeEnum.LocalField, Design.PrimaryReport.asReport.LocalFieldDefinitions(s).DataType, s)
            nodNewNode.SetCellValue(scCol, s)
            nodNewNode.LeftImages.Add(My.Resources.LocalField)
        Next

        Dim rnFormulaFields As UltraTreeNode
        rnFormulaFields = tvFieldExplorer.Nodes.Add("__FormulaFields", "Formula Fields")
        rnFormulaFields.SetCellValue(scCol, "Formula Fields")

        For Each s As String In Design.FormulaFieldDefinitions.Keys
            Dim nodNewNode As UltraTreeNode
            nodNewNode = rnFormulaFields.Nodes.Add(s)
            nodNewNode.Tag = New NodeInfo(NodeTypeEnum.FormulaField, Design.FormulaFieldDefinitions(s).DataType, s)
            nodNewNode.SetCellValue(scCol, s)
            nodNewNode.LeftImages.Add(My.Resources.Formula)
        Next

        Dim rnReportFields As UltraTreeNode
        rnReportFields = tvFieldExplorer.Nodes.Add("__ReportFields", "Report Fields")
        rnReportFields.SetCellValue(scCol, "Report Fields")
        ' Report fields are gathered starting from the design itself, walking down through its
        ' child bands.
        BuildReportFieldList(Design, rnReportFields)

    End Sub

    Private Sub tvFieldExplorer_MouseClick(sender As Object, e As MouseEventArgs) Handles tvFieldExplorer.MouseClick
        Dim nodSelectedNode As UltraTreeNode
        ' Replaces the selection with the clicked node so a following drag finds it at
        ' SelectedNodes(0).
        nodSelectedNode = tvFieldExplorer.GetNodeFromPoint(e.X, e.Y)
        If nodSelectedNode IsNot Nothing Then
            tvFieldExplorer.SelectedNodes.Clear()
            nodSelectedNode.Selected = True
        End If
    End Sub

    Private Sub tvFieldExplorer_SelectionDragStart(sender As Object, e As EventArgs) Handles tvFieldExplorer.SelectionDragStart
        Dim ni As NodeInfo
        ' Group nodes have no Tag, so dragging one yields Nothing and no drag starts.
        ni = tvFieldExplorer.SelectedNodes(0).Tag
        If ni Is Nothing Then Exit Sub
        ' The drag payload is just the field name string; the NodeInfo's kind and type do not
        ' travel with it.
        tvFieldExplorer.DoDragDrop(ni.Data, DragDropEffects.Move)
    End Sub

    Private Sub tvFieldExplorer_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles tvFieldExplorer.MouseDoubleClick
        Dim nodSelectedNode As UltraTreeNode
        nodSelectedNode = tvFieldExplorer.GetNodeFromPoint(e.X, e.Y)
        If nodSelectedNode IsNot Nothing Then
            Dim ni As NodeInfo
            ni = nodSelectedNode.Tag
        End If
    End Sub


    ''' <summary>
    ''' Page header and footer exist only on an InsightReport; every segment contributes its header,
    ''' footer and first detail area, then each child band is processed the same way, depth first.
    ''' </summary>
    Private Sub BuildReportFieldList(Segment As SegmentBase, ReportsNode As UltraTreeNode)
        If TypeOf (Segment) Is InsightReport Then
            AddReportFieldsToList(CType(Segment, InsightReport).PageHeader, ReportsNode)
            AddReportFieldsToList(CType(Segment, InsightReport).PageFooter, ReportsNode)
        End If
        AddReportFieldsToList(Segment.Header, ReportsNode)
        AddReportFieldsToList(Segment.Footer, ReportsNode)
        ' Only the first detail area is scanned, and segments with no details skip it.
        If Segment.Details.Count <> 0 Then AddReportFieldsToList(Segment.Details(0), ReportsNode)
        For Each bdChild As Band In Segment.ChildBands
            BuildReportFieldList(bdChild, ReportsNode)
        Next
    End Sub

    ''' <summary>
    ''' Only summary and text display objects become nodes; all others in the sub-areas are ignored.
    ''' Columns(0) is the "Name" column created in BuildFieldList, so this must run after that
    ''' column exists.
    ''' </summary>
    Private Sub AddReportFieldsToList(Area As AreaBase, ReportsNode As UltraTreeNode)
        For Each sbSub As SubArea In Area.SubAreas
            For Each doCurrent As DisplayObject In sbSub.DisplayObjects
                Select Case doCurrent.DisplayObjectType
                    Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                        Dim nodNode As UltraTreeNode
                        nodNode = ReportsNode.Nodes.Add(doCurrent.Name)
                        ' Summary fields are always typed Double here, whatever they summarise.
                        nodNode.Tag = New NodeInfo(NodeTypeEnum.SummaryField, GetType(Double), doCurrent.Name)
                        nodNode.SetCellValue(tvFieldExplorer.ColumnSettings.RootColumnSet.Columns(0), doCurrent.Name)
                        nodNode.LeftImages.Add(My.Resources.SummaryField)
                    Case ReportTypes.DisplayObjectTypeEnum.TextField
                        Dim nodNode As UltraTreeNode
                        nodNode = ReportsNode.Nodes.Add(doCurrent.Name)
                        ' Text fields are always typed String.
                        nodNode.Tag = New NodeInfo(NodeTypeEnum.TextField, GetType(String), doCurrent.Name)
                        nodNode.SetCellValue(tvFieldExplorer.ColumnSettings.RootColumnSet.Columns(0), doCurrent.Name)
                        nodNode.LeftImages.Add(My.Resources.TextField16)
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Identifies which group a field node came from, stored in NodeInfo.NodeType.
    ''' </summary>
    Friend Enum NodeTypeEnum
        LocalField
        FormulaField
        DataField
        SummaryField
        TextField
    End Enum

    ''' <summary>
    ''' Per-node payload attached through UltraTreeNode.Tag; Data holds the field name that dragging
    ''' sends.
    ''' </summary>
    Friend Class NodeInfo
        Friend NodeType As NodeTypeEnum
        Friend DataType As Type
        Friend Data As String

        Friend Sub New(NodeType As NodeTypeEnum, DataType As Type, Data As String)
            Me.NodeType = NodeType
            Me.DataType = DataType
            Me.Data = Data
        End Sub

    End Class

End Class
