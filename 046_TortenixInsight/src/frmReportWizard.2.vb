' Collects report-design choices in a modal wizard and hands back a ReportDocument that is either
' loaded from a saved design or built from the selections. A caller runs NewReport, which stores
' the query, data view, schema table and connection. It then fills the field, group and summary
' trees, the order-by selector and the section description list from the view's columns, blocks in
' ShowDialog, and returns the dialog result. While the dialog is open, tbManager_ToolClick moves
' between the tab pages with Next and Previous and enables CreateReport only on the Finish tab.
' CreateReport opens a design from a file, opens one from document library bytes, or calls
' CreateReportDesign. The file and library paths set ReportDocument and close with OK, which the
' caller checks before reading it.
Partial Public Class frmReportWizard
    Inherits Tortenix.CoreV4.frmBase

#Region "Class Data"

    ''' <summary>
    ''' Only the existing-file and document-library branches of CreateReport assign this in the code
    ''' shown; the caller should read it only after NewReport returns OK.
    ''' </summary>
    Public Property ReportDocument As ReportDocument
        Set(value As ReportDocument)
            m_ReportDocument = value
        End Set
        Get
            Return m_ReportDocument
        End Get
    End Property

    ''' <summary>
    ''' Untyped, so it holds an Object; NewReport stores the DataView it was given here.
    ''' </summary>
    Public Property DataSource
        Set(value)
            m_DataSource = value
        End Set
        Get
            Return m_DataSource
        End Get
    End Property

    Public Property SQL As String
        Set(value As String)
            m_SQL = value
        End Set
        Get
            Return m_SQL
        End Get
    End Property

    ''' <summary>
    ''' Reads the text box live, so it reflects user edits and the file name written there when an
    ''' existing definition is opened.
    ''' </summary>
    Public ReadOnly Property ReportTitle As String
        Get
            Return txtReportName.Text
        End Get
    End Property

    Public Property SQLCmdSchemaTable As DataTable
        Set(value As DataTable)
            m_SQLCmdSchemaTable = value
        End Set
        Get
            Return m_SQLCmdSchemaTable
        End Get
    End Property

#End Region

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "InsightReportWizard"
    End Sub

    ''' <summary>
    ''' The three available-field trees sort ascending through TreeSortComparer. CreateReport and
    ''' Previous start disabled because the wizard opens on its first tab.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        tvAvailable.Override.SortComparer = New TreeSortComparer
        tvAvailable.Override.Sort = Infragistics.Win.UltraWinTree.SortType.Ascending

        tvAvailableGroups.Override.SortComparer = New TreeSortComparer
        tvAvailableGroups.Override.Sort = Infragistics.Win.UltraWinTree.SortType.Ascending

        tvAvailableSummaryFields.Override.SortComparer = New TreeSortComparer
        tvAvailableSummaryFields.Override.Sort = Infragistics.Win.UltraWinTree.SortType.Ascending

        tbManager.Tools("CreateReport").SharedProps.Enabled = False
        tbManager.Tools("Previous").SharedProps.Enabled = False

        tbManager.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.Logo32

        DocumentManager = New Tortenix.CoreV4.DocumentManager(CoreV4.Common.ConnectionKey)
    End Sub

    ''' <summary>
    ''' Example: a view with columns Name (string) and Amount (numeric) gives tvAvailable R_Name and
    ''' R_Amount, tvAvailableGroups G_Name and G_Amount, and tvAvailableSummaryFields only S_Amount.
    ''' The prefixes keep node keys distinct per tree.
    ''' </summary>
    Public Function NewReport(Connection As Connector.Connection, SQLCmdSchemaTable As DataTable, DataSource As DataView, ReportTitle As String, SQL As String) As DialogResult
        Me.DataSource = DataSource
        Me.SQL = SQL
        Me.SQLCmdSchemaTable = SQLCmdSchemaTable
        Me.m_Connection = Connection

        Dim SortedColumnList As New List(Of String)
        ' i walks the schema table rows in step with the view's columns, so row i is taken to
        ' describe column i.
        Dim i As Integer = 0
        AnalysisFieldSelectOrderBy.ClearAvailableFields()
        For Each DataColumn As DataColumn In DataSource.Table.Columns
            Dim isRTF As Boolean = False
            ' With an empty schema table every column is treated as not RTF; otherwise the schema
            ' needs at least as many rows as the view has columns.
            If Me.SQLCmdSchemaTable.Rows.Count <> 0 Then
                With Me.SQLCmdSchemaTable.Rows(i)
                    isRTF = .Item("isRTF")
                End With
            End If

            Dim FieldNameNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvAvailable.Nodes.Add("R_" & DataColumn.ColumnName, DataColumn.ColumnName)
            If isNumericColumn(DataColumn) Then

                FieldNameNode.LeftImages.Add(My.Resources.Numeric16)
            Else
                FieldNameNode.LeftImages.Add(My.Resources.Alpha16)
            End If
            ' Each node's Tag carries a ReportDesignField whose type (field, group or summary)
            ' records which tree it came from.
            Dim FieldInfo As frmReportWizard.ReportDesignField = New frmReportWizard.ReportDesignField(ReportDesignField.ReportDesignFieldTypeEnum.FieldData, DataColumn.ColumnName, DataColumn.DataType, DataColumn.MaxLength, isRTF)
            FieldNameNode.Tag = FieldInfo

            Dim GroupNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvAvailableGroups.Nodes.Add("G_" & DataColumn.ColumnName, DataColumn.ColumnName)
            If isNumericColumn(DataColumn) Then
                GroupNode.LeftImages.Add(My.Resources.Numeric16)
            Else
                GroupNode.LeftImages.Add(My.Resources.Alpha16)
            End If
            FieldInfo = New frmReportWizard.ReportDesignField(ReportDesignField.ReportDesignFieldTypeEnum.GroupField, DataColumn.ColumnName, DataColumn.DataType, DataColumn.MaxLength, isRTF)
            GroupNode.Tag = FieldInfo

            ' Only numeric columns can be summarised, so non-numeric columns get no summary node.
            If isNumericColumn(DataColumn) Then
                Dim SummaryNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvAvailableSummaryFields.Nodes.Add("S_" & DataColumn.ColumnName, DataColumn.ColumnName)
                SummaryNode.LeftImages.Add(My.Resources.Numeric16)
                FieldInfo = New frmReportWizard.ReportDesignField(ReportDesignField.ReportDesignFieldTypeEnum.SummaryField, DataColumn.ColumnName, DataColumn.DataType, DataColumn.MaxLength, isRTF)
                SummaryNode.Tag = FieldInfo
            End If
            SortedColumnList.Add(DataColumn.ColumnName)
            i += 1


            If DataSource.Table.TableName Is System.DBNull.Value Then
                AnalysisFieldSelectOrderBy.AddAvailableField("", DataColumn.ColumnName)
            Else
                AnalysisFieldSelectOrderBy.AddAvailableField(DataSource.Table.TableName, DataColumn.ColumnName)
            End If

        Next

        ' Any exception while binding or laying out the combo is discarded so the dialog still
        ' opens. The width line expects the bound layout to have a second column.
        Try
            cboSectionDescription.DataSource = SortedColumnList
            cboSectionDescription.DisplayLayout.Bands(0).ColHeadersVisible = False
            cboSectionDescription.DisplayLayout.Bands(0).Columns(1).Width = cboSectionDescription.Width
        Catch ex As Exception

        End Try

        ' The selected summaries tree always starts with this fixed Report Summary entry, typed as
        ' a summary collection rather than a data column.
        Dim ReportSummaryNode As Infragistics.Win.UltraWinTree.UltraTreeNode = tvSelectedSummaryFields.Nodes.Add("__ReportSummary", "Report Summary")
        Dim ReportSummaryInfo As New frmReportWizard.ReportDesignField(ReportDesignField.ReportDesignFieldTypeEnum.SummaryCollection, "__ReportSummary", GetType(String), 0, False)
        ReportSummaryNode.Tag = ReportSummaryInfo

        ' Preselecting the first node in each available tree gives the add actions a default
        ' choice.
        If tvAvailable.Nodes.Count <> 0 Then
            tvAvailable.Nodes(0).Selected = True
        End If

        If tvAvailableGroups.Nodes.Count <> 0 Then
            tvAvailableGroups.Nodes(0).Selected = True
        End If

        If tvAvailableSummaryFields.Nodes.Count <> 0 Then
            tvAvailableSummaryFields.Nodes(0).Selected = True
        End If

        ' Spaces and hyphens are stripped so the name is closer to a variable name; "Sales -
        ' North" becomes "SalesNorth". ValidVariableName checks it on Next.
        txtReportName.Text = ReportTitle.Replace(" ", "").Replace("-", "")
        ' Only the field and group trees are re-sorted after filling.
        tvAvailable.RefreshSort()
        tvAvailableGroups.RefreshSort()

        ' Blocks until the toolbar handler closes the form; the DialogResult set there is what
        ' gets returned.
        Me.ShowDialog()

        Return MyBase.DialogResult


    End Function
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        ' Keys the ribbon extender handles itself (it returns True) never reach the wizard's own
        ' cases.
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Select Case e.Tool.Key
                Case "CreateReport"
                    If rdoExistingDefinition.Checked Then
                        ' The report name becomes the file name, extension included, which
                        ' replaces the stripped title set in NewReport.
                        Dim FileInfo As New IO.FileInfo(txtExistingDefinition.Text)
                        txtReportName.Text = FileInfo.Name
                        Me.ReportDocument = New ReportDocument
                        Me.ReportDocument.OpenDesign(txtExistingDefinition.Text)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    ElseIf rdoDocumentManager.Checked Then
                        Dim thisDocument As DataObject.Models.tblDocument = Me.DocumentDefinitions.SelectedDocument
                        Dim Ms As New IO.MemoryStream
                        ' The stored definition is looked up by the selected document's name and
                        ' variation, then copied into a memory stream.
                        Dim DefinitionByte() As Byte = DocumentManager.GetDefinitionByNameAndVariation(thisDocument.DocumentName, thisDocument.DocumentVariation)
                        Ms.Write(DefinitionByte, 0, DefinitionByte.Length)
                        ' Rewinding to the start is required because writing left the position at
                        ' the end, and OpenDesign would otherwise read nothing.
                        Ms.Position = 0

                        Me.ReportDocument = New ReportDocument
                        Me.ReportDocument.OpenDesign(Ms)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()

                    Else
                        ' This branch neither sets DialogResult nor closes the form here.
                        CreateReportDesign()
                    End If

                Case "Quit"
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()

                Case "Previous"
                    ' Going back mirrors the jumps made by Next. The existing-file path returns
                    ' straight to Start. The document library path goes from Finish to
                    ' DocumentDefinition, then to Start. A new definition steps back one tab at a
                    ' time, except that the tab it reached from Start returns straight to Start.
                    If tcWizard.SelectedTab.Index > 0 Then
                        If rdoExistingDefinition.Checked Then
                            tcWizard.Tabs("Start").Selected = True

                        ElseIf rdoDocumentManager.Checked Then
                            If tcWizard.SelectedTab.Key = "DocumentDefinition" Then
                                tcWizard.Tabs("Start").Selected = True
                            Else
                                tcWizard.Tabs("DocumentDefinition").Selected = True

                            End If
                        ElseIf tcWizard.SelectedTab.Index = tcWizard.Tabs("Start").Index + 2 Then
                            tcWizard.Tabs("Start").Selected = True
                        Else
                            tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                        End If

                    End If
                    ' CreateReport is only valid on Finish, and any step back leaves Finish, so it
                    ' is disabled and Next re-enabled.
                    tbManager.Tools("CreateReport").SharedProps.Enabled = False

                    If tcWizard.SelectedTab.Key = "Start" Then
                        tbManager.Tools("Previous").SharedProps.Enabled = False
                    End If

                    tbManager.Tools("Next").SharedProps.Enabled = True
                Case "Next"
                    ' Steps is how many tabs Next advances after the checks below.
                    Dim Steps As Integer = 1
                    Select Case tcWizard.SelectedTab.Key
                        Case "Start"
                            If rdoExistingDefinition.Checked Then
                                If txtExistingDefinition.Text = "" Then
                                    CoreV4.CoreFunctions.ShowMessage("Please select the existing report definition", "New Report")
                                    Exit Sub
                                Else
                                    ' An existing file skips every design tab; Previous mirrors
                                    ' this by returning straight to Start.
                                    tcWizard.Tabs("Finish").Selected = True
                                End If

                            ElseIf rdoNewDefinition.Checked Then
                                If Not ValidVariableName("Report Name", txtReportName.Text) Then Exit Sub
                                ' A new definition advances two tabs from Start, skipping the tab
                                ' right after it; with the library option Steps stays 1.
                                Steps = 2
                            End If
                        Case "DocumentDefinition"
                            If rdoDocumentManager.Checked Then
                                ' From the library's definition tab the wizard jumps to Finish, so
                                ' the move below does not apply there.
                                tcWizard.Tabs("Finish").Selected = True
                            End If


                    End Select

                    ' Advances by Steps from the current tab unless the current tab is already the
                    ' last one.
                    If tcWizard.SelectedTab.Index < (tcWizard.Tabs.Count - 1) Then
                        tcWizard.Tabs(tcWizard.SelectedTab.Index + Steps).Selected = True
                    End If

                    Select Case tcWizard.SelectedTab.Key
                        Case "Finish"
                            tbManager.Tools("CreateReport").SharedProps.Enabled = True
                            tbManager.Tools("Next").SharedProps.Enabled = False

                        Case "DocumentDefinition"
                            ' DocumentsLoaded keeps the library list from being reloaded each time
                            ' the user returns to this tab.
                            If Not DocumentsLoaded Then
                                Me.DocumentDefinitions.Display(CoreV4.DocumentDefinitions.enumFilterType.None)
                                DocumentsLoaded = True
                            End If
                    End Select

                    ' Reached only when no validation failed above, since a failure exits before
                    ' any tab change.
                    tbManager.Tools("Previous").SharedProps.Enabled = True
            End Select
        End If
    End Sub


End Class
