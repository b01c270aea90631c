' Provides a modal dialog for editing one formula of a report element: Display stores the element,
' property, return type, data source and report design, loads the text and fills a field tree
' before showing the form. The tree lists database columns, local fields, formula fields, code
' snippets and report text and summary fields; each leaf carries a NodeInfo whose Data string is
' inserted into the editor by double-click or drag. Typing sets the Modified flag, which drives
' the save tool's enabled state. ValidateFormula compiles the editor text with InsightCompiler and
' reports the result in the command log, source view and error list. FormulaText changes only
' after a save whose validation succeeds, so a caller should read it only when Display returns OK.
Imports Tortenix.CoreV4
Imports System.CodeDom.Compiler

Public Class frmFormulaEditor
    ''' <summary>
    ''' Reset to False after each accepted save and at the start of Display; the Close tool reads it
    ''' to decide whether to prompt.
    ''' </summary>
    Private m_Modified As Boolean
    Private m_ReturnType As System.Type
    Private m_Datasource As Object
    Private m_Design As InsightReportBase
    Private m_ElementName As String
    Private m_PropertyName As String
    ''' <summary>
    ''' Holds the last accepted formula: set by Display and again only when validation succeeds on
    ''' save.
    ''' </summary>
    Private m_FormulaText As String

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

    Public ReadOnly Property FormulaText() As String
        Get
            Return m_FormulaText
        End Get
    End Property

    ''' <summary>
    ''' The setter mirrors the flag onto the "SaveAndClose" tool's enabled state, so the tool is
    ''' only enabled while there are unsaved edits.
    ''' </summary>
    Private Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal vNewValue As Boolean)
            m_Modified = vNewValue
            If m_Modified Then
                tbManager.Tools("SaveAndClose").SharedProps.Enabled = True
            Else
                tbManager.Tools("SaveAndClose").SharedProps.Enabled = False
            End If
        End Set
    End Property

    Public Function Display(ByVal ElementName As String, ByVal PropertyName As String, ByVal ReturnType As System.Type, ByVal FormulaText As String, ByVal Datasource As Object, ByVal Design As InsightReportBase) As System.Windows.Forms.DialogResult
        'Save variables
        m_ReturnType = ReturnType
        m_ElementName = ElementName
        m_PropertyName = PropertyName
        m_Datasource = Datasource
        m_Design = Design
        ' These fields must be set before BuildFieldList and ValidateFormula run, because both
        ' read the data source, design, names and return type from them.
        m_FormulaText = FormulaText

        'Set  formula text
        txtEditor.Text = FormulaText

        'Set modified property
        Modified = False

        'Build field list
        BuildFieldList()

        'Show dialog
        Return MyBase.ShowDialog
    End Function

    ''' <summary>
    ''' Runs during ShowDialog, after Display has loaded the text and tree, so the save tool always
    ''' starts disabled.
    ''' </summary>
    Private Sub frmFormulaEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Button
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()

        'Set Toolbars
        tbManager.Tools("SaveAndClose").SharedProps.Enabled = False
    End Sub

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            ' Validation must pass before the text is stored and the dialog returns OK; on failure
            ' the form stays open with the errors shown.
            Case "SaveandClose"
                'Validate formula
                If ValidateFormula() Then
                    m_FormulaText = txtEditor.Text
                    Modified = False
                    MyBase.DialogResult = DialogResult.OK
                    MyBase.Close()
                End If
            Case "TestFormula"
                ValidateFormula()
            Case "Close"
                ' With unsaved edits, Yes validates and closes with OK, or keeps the form open
                ' with DialogResult None if compiling fails. No falls through to close without
                ' storing the text, and Cancel leaves the form open.
                If Modified Then
                    Select Case CoreFunctions.Prompt("Save Changes?", "Save Changes", MessageBoxButtons.YesNoCancel)
                        Case System.Windows.Forms.DialogResult.Yes
                            'Validate formula
                            If ValidateFormula() Then
                                m_FormulaText = txtEditor.Text
                                MyBase.DialogResult = DialogResult.OK
                            Else
                                MyBase.DialogResult = DialogResult.None
                                Exit Sub
                            End If
                        Case System.Windows.Forms.DialogResult.No
                        Case System.Windows.Forms.DialogResult.Cancel
                            Exit Sub
                    End Select
                Else
                    ' Nothing changed, so closing reports Cancel and FormulaText keeps the value
                    ' passed to Display.
                    MyBase.DialogResult = DialogResult.Cancel
                End If

                'Close form
                MyBase.Close()
            Case "Cut"
                txtEditor.Cut()
            Case "Copy"
                txtEditor.Copy()
            Case "Paste"
                txtEditor.Paste()
            Case "Redo"
                txtEditor.Redo()
            Case "Undo"
                txtEditor.Undo()
        End Select
    End Sub

    Private Sub txtEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditor.TextChanged
        ' Also fires when Display assigns the initial text, which is why Display resets Modified
        ' to False after that assignment.
        Modified = True
    End Sub

    ''' <summary>
    ''' Returns True only when TestFormula completes without an exception. Each call clears the
    ''' error list and rewrites the command log, so only the latest attempt is shown.
    ''' </summary>
    Private Function ValidateFormula() As Boolean
        Dim Compiler As New InsightCompiler

        'Clear errors
        lvErrors.Items.Clear()

        'Set command tab
        tcInfo.Tabs(0).Selected = True

        'Reset commands
        txtCommands.Text = ""
        Dim TestValue As Object
        If m_PropertyName = "" Then
            ' A log line reads like "<time> Compile Total" with no property, or "<time> Compile
            ' Total__Visible" when a property name is set.
            txtCommands.Text &= Now & " Compile " & m_ElementName & vbNewLine
        Else
            txtCommands.Text &= Now & " Compile " & m_ElementName & "__" & m_PropertyName & vbNewLine
        End If

        Try
            'Validate formula
            If Datasource Is Nothing Then
                TestValue = Compiler.TestFormula(Nothing, Design, m_ElementName, m_PropertyName, m_ReturnType, txtEditor.Text)
            Else
                TestValue = Compiler.TestFormula(CType(Datasource, System.Data.DataSet), Design, m_ElementName, m_PropertyName, m_ReturnType, txtEditor.Text)
            End If

            'Show sourcecode
            txtSourceCode.Text = Compiler.SourceCode

            'Display success
            txtCommands.Text &= Now & " Successful" & vbNewLine

            'Return ok
            Return True
        Catch ex As System.Exception

            'Set error tab
            tcInfo.Tabs(1).Selected = True

            'Display errors, if there are any
            If Compiler.CompilerErrors.Count Then
                'Display error count
                txtCommands.Text &= Now & " Failed with " & Compiler.CompilerErrors.Count & " error(s)" & vbNewLine

                'Show sourcecode
                txtSourceCode.Text = Compiler.SourceCode

                'Display details
                Dim sName As String = ""

                ' Each compiler entry becomes one list row with its text as the value, an icon for
                ' warning or error, and line and column in the first two sub-items. The row is
                ' added to the list before those sub-items are set.
                For Each CompilerError As CodeDom.Compiler.CompilerError In Compiler.CompilerErrors
                    Dim lvItem As New Infragistics.Win.UltraWinListView.UltraListViewItem
                    lvItem.Value = CompilerError.ErrorText

                    If CompilerError.IsWarning Then
                        lvItem.Appearance.Image = My.Resources.About16
                    Else
                        lvItem.Appearance.Image = My.Resources.PrintUnscheduledRequirements16
                    End If

                    lvErrors.Items.Add(lvItem)
                    lvItem.SubItems(0).Value = CompilerError.Line
                    lvItem.SubItems(1).Value = CompilerError.Column
                Next
            Else
                'Some other error
                txtCommands.Text &= Now & " Failed with unexpected error " & ex.Message & vbNewLine

                'Show MessageBox
                MessageBox.Show(ex.Message, "Compiling")
            End If

            'Error compiling
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree on each call: existing nodes and columns are cleared and one "Name"
    ''' column is created. AddReportFieldsToList later reaches that column as Columns(0). Root nodes
    ''' get no Tag, so clicking them inserts nothing.
    ''' </summary>
    Private Sub BuildFieldList()
        'Get Rootnode
        tvFieldExplorer.Nodes.Clear()
        Dim RootTreeNodeColumnSet As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = tvFieldExplorer.ColumnSettings.RootColumnSet
        RootTreeNodeColumnSet.Columns.Clear()

        'Regular Style
        tvFieldExplorer.Indent = 15 'Use Default
        tvFieldExplorer.Override.SelectionType = Infragistics.Win.UltraWinTree.SelectType.ExtendedAutoDrag
        tvFieldExplorer.Override.SelectionType = Infragistics.Win.UltraWinTree.SelectType.SingleAutoDrag
        tvFieldExplorer.ColumnSettings.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        tvFieldExplorer.ColumnSettings.CellAppearance.BorderColor = SystemColors.Control
        tvFieldExplorer.ColumnSettings.LabelPosition = Infragistics.Win.UltraWinTree.NodeLayoutLabelPosition.None

        'Setup column
        Dim TestColumn As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = RootTreeNodeColumnSet.Columns.Add("Name")
        TestColumn.DataType = GetType(System.String)
        ' The Name column's preferred width is half the form width, e.g. 300 pixels on a
        ' 600-pixel-wide form.
        TestColumn.LayoutInfo.PreferredCellSize = New System.Drawing.Size(CInt(Me.Width / 2), 0)
        TestColumn.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Disabled
        tvFieldExplorer.ColumnSettings.AutoFitColumns = Infragistics.Win.UltraWinTree.AutoFitColumns.ResizeAllColumns
        TestColumn.SortType = Infragistics.Win.UltraWinTree.SortType.Ascending

        'Add First Column Information for tree control.
        Dim DatabaseFields As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.Nodes.Add("__DatabaseFields", "Database Fields")
        DatabaseFields.SetCellValue(TestColumn, "Database Fields")

        'Add datasource fields, if any
        If TypeOf Datasource Is DataSet Then
            'Determine datamember
            Dim DataMember As String = Design.DataMember

            'Check for blank datamember, and set to first table if ""
            If DataMember = "" Then DataMember = CType(Datasource, System.Data.DataSet).Tables(0).TableName

            'Display datamember datasource, if available
            If CType(Datasource, System.Data.DataSet).Tables.Contains(DataMember) Then
                'Setup datasource branch as the fields in this table
                Dim Column As System.Data.DataColumn
                For Each Column In CType(Datasource, System.Data.DataSet).Tables(DataMember).Columns
                    Dim NewNode As Infragistics.Win.UltraWinTree.UltraTreeNode
                    NewNode = DatabaseFields.Nodes.Add(Column.ColumnName)
                    ' The column name is the text inserted into the formula, tagged with the
                    ' column's .NET type.
                    NewNode.Tag = New NodeInfo(NodeTypeEnum.DataField, Column.DataType, Column.ColumnName)

                    'Set cell value
                    NewNode.SetCellValue(TestColumn, Column.ColumnName)

                    'Add DataFieldImage
                    NewNode.LeftImages.Add(My.Resources.Database)
                Next
            Else
                'No DataMember
                CoreFunctions.ShowErrorMessage("The Datamember for this report cannot be found in the Datasource", "Display Datasource Fields")
            End If
        End If

        Dim LocalFields As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.Nodes.Add("__LocalFields", "Local Fields")
        LocalFields.SetCellValue(TestColumn, "Local Fields")

        ' Local field names come from the design's primary report, formula field names from the
        ' design itself; each node stores the definition's DataType.
        For Each LocalFieldName As String In m_Design.PrimaryReport.asReport.LocalFieldDefinitions.Keys
            Dim NewNode As Infragistics.Win.UltraWinTree.UltraTreeNode
            NewNode = LocalFields.Nodes.Add(LocalFieldName)
            NewNode.Tag = New NodeInfo(NodeTypeEnum.LocalField, m_Design.PrimaryReport.asReport.LocalFieldDefinitions(LocalFieldName).DataType, LocalFieldName)

            'Set cell value
            NewNode.SetCellValue(TestColumn, LocalFieldName)

            'Add DataFieldImage
            NewNode.LeftImages.Add(My.Resources.LocalField)
        Next

        Dim FormulaFields As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.Nodes.Add("__FormulaFields", "Formula Fields")
        FormulaFields.SetCellValue(TestColumn, "Formula Fields")
        For Each FormulaFieldName As String In m_Design.FormulaFieldDefinitions.Keys
            Dim NewNode As Infragistics.Win.UltraWinTree.UltraTreeNode
            NewNode = FormulaFields.Nodes.Add(FormulaFieldName)
            NewNode.Tag = New NodeInfo(NodeTypeEnum.FormulaField, m_Design.FormulaFieldDefinitions(FormulaFieldName).DataType, FormulaFieldName)

            'Set cell value
            NewNode.SetCellValue(TestColumn, FormulaFieldName)

            'Add DataFieldImage
            NewNode.LeftImages.Add(My.Resources.Formula)
        Next

        'Add CodeSnippets
        Dim CodeSnippets As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.Nodes.Add("__CodeSnippets", "Code Snippets")
        CodeSnippets.SetCellValue(TestColumn, "Code Snippets")

        Dim IfThenElseNode As Infragistics.Win.UltraWinTree.UltraTreeNode = CodeSnippets.Nodes.Add("If_Then_Else")
        ' The snippet's Data is multi-line sample code, so inserting it drops the whole If block
        ' at the caret.
        Dim IfThenElseSample As String = "If expr1 = expr2 Then" & vbNewLine & vbTab & "Return True" & vbNewLine & "Else" & vbNewLine & vbTab & "Return False" & vbNewLine & "End If"
        IfThenElseNode.Tag = New NodeInfo(NodeTypeEnum.CodeSnippet, GetType(Boolean), IfThenElseSample)
        IfThenElseNode.LeftImages.Add(My.Resources.CodeSnippet)

        Dim ConvertFromRTFNode As Infragistics.Win.UltraWinTree.UltraTreeNode = CodeSnippets.Nodes.Add("ConvertFromRTF")
        Dim ConvertFromRTFSample As String = "Text = ConvertFromRTF(RTFText)"
        ConvertFromRTFNode.Tag = New NodeInfo(NodeTypeEnum.CodeSnippet, GetType(Boolean), ConvertFromRTFSample)
        ConvertFromRTFNode.LeftImages.Add(My.Resources.CodeSnippet)

        'Get Reports Branch
        Dim ReportsNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.Nodes.Add("__ReportFields", "Report Fields")
        ReportsNode.SetCellValue(TestColumn, "Report Fields")

        'Start with first segment
        BuildReportFieldList(Design, ReportsNode)
    End Sub

    ''' <summary>
    ''' Clearing the selection and selecting only the node under the pointer makes SelectedNodes(0)
    ''' in SelectionDragStart the node just clicked.
    ''' </summary>
    Private Sub tvFieldExplorer_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFieldExplorer.MouseClick
        'Handle Dragsmarter cause select issue
        Dim TargetNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.GetNodeFromPoint(e.X, e.Y)

        If Not TargetNode Is Nothing Then
            'Clear selected nodes
            tvFieldExplorer.SelectedNodes.Clear()

            'Select target node
            TargetNode.Selected = True
        End If
    End Sub

    Private Sub tvFieldExplorer_SelectionDragStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFieldExplorer.SelectionDragStart
        ' Drags the node's Data string as the drop payload. Nodes without a NodeInfo tag, such as
        ' the root branches, start no drag.
        Dim NodeInfo As frmFormulaEditor.NodeInfo = CType(tvFieldExplorer.SelectedNodes(0).Tag, frmFormulaEditor.NodeInfo)
        If NodeInfo Is Nothing Then Exit Sub
        tvFieldExplorer.DoDragDrop(NodeInfo.Data, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Inserts the node's Data at the caret, replacing any selected text, then places the caret
    ''' right after it. Example: caret at 5 and Data "Amount" (6 characters) leave the caret at 11.
    ''' </summary>
    Private Sub tvFieldExplorer_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFieldExplorer.MouseDoubleClick
        Dim TargetNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvFieldExplorer.GetNodeFromPoint(e.X, e.Y)
        Dim iSel As Integer

        If Not TargetNode Is Nothing Then
            Dim NodeInfo As frmFormulaEditor.NodeInfo = CType(TargetNode.Tag, frmFormulaEditor.NodeInfo)
            If NodeInfo Is Nothing Then Exit Sub

            'Add text at Selection point
            iSel = txtEditor.SelectionStart
            txtEditor.SelectedText = NodeInfo.Data
            txtEditor.Select(iSel + Len(NodeInfo.Data), 0)
            txtEditor.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds fields from the segment's Header and Footer, plus PageHeader and PageFooter when it is
    ''' an InsightReport. Only the first Details area is read. It then recurses into every child
    ''' band, so nested bands add their fields to the same Report Fields branch.
    ''' </summary>
    Private Sub BuildReportFieldList(ByVal Segment As SegmentBase, ByVal ReportsNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        'Check if InsightReport
        If TypeOf Segment Is InsightReport Then
            'Add fields from PageHeader and PageFooter
            AddReportFieldsToList(CType(Segment, InsightReport).PageHeader, ReportsNode)
            AddReportFieldsToList(CType(Segment, InsightReport).PageFooter, ReportsNode)
        End If

        'Get Header and Footer sections
        AddReportFieldsToList(Segment.Header, ReportsNode)
        AddReportFieldsToList(Segment.Footer, ReportsNode)

        'Get Details section
        If Segment.Details.Count Then AddReportFieldsToList(Segment.Details(0), ReportsNode)

        'Check for child bands
        For Each Child As Band In Segment.ChildBands
            BuildReportFieldList(Child, ReportsNode)
        Next
    End Sub

    ''' <summary>
    ''' Scans every display object in each sub-area of the area. Summary fields are tagged as Double
    ''' and text fields as String; all other display object types are skipped.
    ''' </summary>
    Private Sub AddReportFieldsToList(ByVal Area As AreaBase, ByVal ReportsNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        For Each SubArea As SubArea In Area.SubAreas
            For Each Item As DisplayObject In SubArea.DisplayObjects
                Select Case Item.DisplayObjectType
                    Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                        Dim Node As Infragistics.Win.UltraWinTree.UltraTreeNode
                        Node = ReportsNode.Nodes.Add(Item.Name)
                        Node.Tag = New NodeInfo(NodeTypeEnum.SummaryField, GetType(System.Double), Item.Name)
                        Node.SetCellValue(tvFieldExplorer.ColumnSettings.RootColumnSet.Columns(0), Item.Name)

                        'Add DataFieldImage
                        Node.LeftImages.Add(My.Resources.SummaryField)
                    Case ReportTypes.DisplayObjectTypeEnum.TextField
                        Dim Node As Infragistics.Win.UltraWinTree.UltraTreeNode
                        Node = ReportsNode.Nodes.Add(Item.Name)
                        Node.Tag = New NodeInfo(NodeTypeEnum.TextField, GetType(System.String), Item.Name)
                        Node.SetCellValue(tvFieldExplorer.ColumnSettings.RootColumnSet.Columns(0), Item.Name)

                        'Add DataFieldImage
                        Node.LeftImages.Add(My.Resources.TextField16)
                End Select
            Next
        Next
    End Sub


    ''' <summary>
    ''' Records which branch a tree node came from; stored in each node's NodeInfo tag.
    ''' </summary>
    Friend Enum NodeTypeEnum As Integer
        LocalField
        FormulaField
        DataField
        SummaryField
        TextField
        CodeSnippet
    End Enum

    ''' <summary>
    ''' Attached as the Tag of each insertable tree node. Data is the exact text placed into the
    ''' editor: a field name, or sample code for snippets.
    ''' </summary>
    Friend Class NodeInfo
        Friend NodeType As NodeTypeEnum
        Friend DataType As System.Type
        Friend Data As String

        Friend Sub New(ByVal NodeType As NodeTypeEnum, ByVal DataType As System.Type, ByVal Data As String)
            'Set type
            Me.NodeType = NodeType
            Me.DataType = DataType
            Me.Data = Data
        End Sub
    End Class
End Class
