' Runs a modal five-step wizard in which the user picks row label, column label and summary
' columns from a source analysis grid, then raises Completed with those choices. NewDataset loads
' the visible grid columns into a shared pool of available names, shows the first step and blocks
' until the form closes. Every move between steps goes through the CurrentWizardStepIndex setter,
' which redraws the step and the toolbar state. Each column-choosing step holds a reference to one
' of the form's three selection lists, so picks made through CurrentWizardStep land directly in
' those lists.
Imports Tortenix.CoreV4
Public Class frmPivotWizard
    Inherits frmBase

    Friend Event Completed(ByVal AnalysisDataCollection As AnalysisDataCollection, ByVal SourceAnalysisDataCollection As AnalysisDataCollection, ByVal RowLabelColumns As List(Of String), ByVal ColumnLabelColumns As List(Of String), ByVal SummaryColumns As List(Of String))

    ''' <summary>
    ''' Setting the index redraws the step, but only once the step list exists. There is no range
    ''' check, so keeping the index within 0 to Count - 1 relies on DisplayCurrentWizardStep
    ''' disabling Previous on the first step and Next on the last.
    ''' </summary>
    Private Property CurrentWizardStepIndex() As Integer
        Get
            Return m_CurrentWizardStepIndex
        End Get
        Set(ByVal value As Integer)
            m_CurrentWizardStepIndex = value

            If Not WizardStepList Is Nothing AndAlso WizardStepList.Count > 0 Then
                DisplayCurrentWizardStep()
            End If
        End Set
    End Property

    Private ReadOnly Property CurrentWizardStep() As WizardStep
        Get
            Return WizardStepList.Item(CurrentWizardStepIndex)
        End Get
    End Property

    ''' <summary>
    ''' Describes one page of the wizard. The title-only constructor serves the intro and final
    ''' pages, which hide the column chooser.
    ''' </summary>
    Private Class WizardStep

        Public Sub New(ByVal Title As String)
            Me.Title = Title
        End Sub

        Public Sub New(ByVal Title As String, ByVal AvailableColumnTitle As String, ByVal SelectedColumnTitle As String, ByVal HelpText As String, ByVal ShowColumnChooser As Boolean, ByVal NumericColumnsOnly As Boolean, ByVal SelectedColumnNames As List(Of String))
            Me.Title = Title
            Me.AvailableColumnTitle = AvailableColumnTitle
            Me.HelpText = HelpText
            Me.NumericColumnsOnly = NumericColumnsOnly
            Me.SelectedColumnTitle = SelectedColumnTitle
            Me.ShowColumnChooser = ShowColumnChooser
            Me.SelectedColumnNames = SelectedColumnNames
        End Sub

        Public Property Title() As String
        Public Property AvailableColumnTitle() As String
        Public Property SelectedColumnTitle() As String
        Public Property HelpText() As String
        Public Property ShowColumnChooser() As Boolean
        ''' <summary>
        ''' The initializer gives title-only steps an empty list. The full constructor replaces it
        ''' with the list passed in, which is the same object the form keeps, not a copy.
        ''' </summary>
        Public Property SelectedColumnNames() As List(Of String) = New List(Of String)
        Public Property NumericColumnsOnly() As Boolean

    End Class

    Private m_AnalysisDataCollection As AnalysisDataCollection
    Private m_SourceAnalysisDataCollection As AnalysisDataCollection

    Private RowLabelColumnNames As List(Of String) = New List(Of String)
    Private ColumnLabelColumnNames As List(Of String) = New List(Of String)
    Private SummaryLabelColumnNames As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Pool of selectable column names shared by all steps, so a column taken in one step is gone
    ''' from the others. It is filled only in NewDataset, which must run before RefreshColumnLists
    ''' or the select buttons.
    ''' </summary>
    Private AvailableColumnNames As List(Of String)
    Private m_SQLCmdSchemaTable As DataTable
    ''' <summary>
    ''' Holds the source table's DefaultView. Members such as Table are reached through late binding
    ''' because the field is typed Object.
    ''' </summary>
    Private m_DataSource As Object
    Private WizardStepList As List(Of WizardStep)

    Private m_CurrentWizardStepIndex As Integer

    Public Property DataSource() As Object
        Get
            Return Me.m_DataSource
        End Get
        Set(ByVal value As Object)
            Me.m_DataSource = value
        End Set
    End Property

    Public Property SQLCmdSchemaTable() As Data.DataTable
        Get
            Return Me.m_SQLCmdSchemaTable
        End Get
        Set(ByVal value As Data.DataTable)
            Me.m_SQLCmdSchemaTable = value
        End Set
    End Property

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "InsightPivotWizard"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        WizardStepList = New List(Of WizardStep)

        ' Index 0 and index 4 show only a title, and indexes 1 to 3 show the column chooser. Only
        ' step 3, the summary step, limits its list to numeric columns, and each chooser step is
        ' handed one of the form's selection lists by reference.
        WizardStepList.Add(New WizardStep("Welcome to the Tortenix Insight Pivot Wizard. This wizard will help you create a new dataset from a pivot of the existing dataset."))
        WizardStepList.Add(New WizardStep("Select the Row Labels.", "Available Rows:", "Selected Row Labels", "Select the columns from the existing dataset that you want to become the new datasets Row Labels", True, False, Me.RowLabelColumnNames))
        WizardStepList.Add(New WizardStep("Select the Column Labels.", "Available Columns:", "Selected Column Labels", "Select the columns from the existing dataset that you want to become the new datasets Column Labels", True, False, Me.ColumnLabelColumnNames))
        WizardStepList.Add(New WizardStep("Select the Summary Columns.", "Available Columns:", "Selected Summarised Columns", "Select the columns from the existing dataset that you want to become the new datasets Summary Values", True, True, Me.SummaryLabelColumnNames))
        WizardStepList.Add(New WizardStep("The Wizard now has all the information it requires to create your new dataset."))

        ' Initial toolbar state for step 0, matching what DisplayCurrentWizardStep sets for the
        ' first index.
        Me.tbManager.Tools.Item("CreateDataset").SharedProps.Enabled = False
        Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = False

    End Sub

    Private Sub DisplayCurrentWizardStep()
        Me.lblStepTitle.Text = Me.CurrentWizardStep.Title

        ' Steps without a chooser only hide the panel and leave the chooser labels as they were.
        If Me.CurrentWizardStep.ShowColumnChooser = True Then
            Me.lblAvailableColumnsTitle.Text = Me.CurrentWizardStep.AvailableColumnTitle
            Me.lblSelectedColumnsTitle.Text = Me.CurrentWizardStep.SelectedColumnTitle
            Me.lblStepHelp.Text = Me.CurrentWizardStep.HelpText

            RefreshColumnLists()

            Me.pnlColumnChoser.Visible = True
        Else
            Me.pnlColumnChoser.Visible = False
        End If


        ' On the first index only Next is enabled. On the last index (4 with five steps) Previous
        ' and CreateDataset are enabled, and on any step between them Next and Previous are
        ' enabled.
        If Me.CurrentWizardStepIndex = 0 Then
            Me.tbManager.Tools.Item("CreateDataset").SharedProps.Enabled = False
            Me.tbManager.Tools.Item("Next").SharedProps.Enabled = True
            Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = False

        ElseIf Me.CurrentWizardStepIndex = Me.WizardStepList.Count - 1 Then
            Me.tbManager.Tools.Item("CreateDataset").SharedProps.Enabled = True
            Me.tbManager.Tools.Item("Next").SharedProps.Enabled = False
            Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = True
        Else
            Me.tbManager.Tools.Item("CreateDataset").SharedProps.Enabled = False
            Me.tbManager.Tools.Item("Next").SharedProps.Enabled = True
            Me.tbManager.Tools.Item("Previous").SharedProps.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Captures both collections, builds the available-column pool, then blocks in ShowDialog until
    ''' the wizard closes.
    ''' </summary>
    Public Function NewDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, ByVal SourceAnalysisDataCollection As AnalysisDataCollection) As System.Windows.Forms.DialogResult
        m_AnalysisDataCollection = AnalysisDataCollection
        m_SourceAnalysisDataCollection = SourceAnalysisDataCollection
        Me.DataSource = SourceAnalysisDataCollection.DataSource.Tables(0).DefaultView
        Me.SQLCmdSchemaTable = SourceAnalysisDataCollection.dsSchemaInfo.Tables(0)

        Dim SchemaDefaultName As New List(Of String)
        Dim i As Integer = 0

        AvailableColumnNames = New List(Of String)

        ' Only visible columns of band 0 enter the pool, in grid order. The counter i counts
        ' visible columns only and serves as the schema row index, so the third visible column
        ' reads schema row 2 even if hidden columns come before it.
        For Each dgColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns
            If Not dgColumn.Hidden Then
                AvailableColumnNames.Add(dgColumn.Key)
                Dim isRTF As Boolean = False
                If SQLCmdSchemaTable.Rows.Count <> 0 Then
                    Dim SchemaRow As DataRow
                    SchemaRow = SQLCmdSchemaTable.Rows(i)
                    isRTF = CBool(SchemaRow.Item("isRTF"))
                End If
                SchemaDefaultName.Add(dgColumn.Key)
                i = i + 1
            End If
        Next

        ' The index starts at 0 without passing through the setter, so the first step is drawn
        ' explicitly here.
        Me.DisplayCurrentWizardStep()

        MyBase.ShowDialog()

        ' The result is OK when the wizard finished through CreateDataset and Cancel when Quit was
        ' used.
        Return MyBase.DialogResult
    End Function

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "CreateDataset"
                Me.lblStepTitle.Text = "Building new Dataset - Please Wait..........."
                ' Lets the waiting title repaint before the Completed handlers run on this thread.
                Application.DoEvents()

                RaiseEvent Completed(m_AnalysisDataCollection, m_SourceAnalysisDataCollection, Me.ColumnLabelColumnNames, Me.RowLabelColumnNames, Me.SummaryLabelColumnNames)

                MyBase.DialogResult = System.Windows.Forms.DialogResult.OK
                MyBase.Close()
            Case "Quit"
                MyBase.DialogResult = System.Windows.Forms.DialogResult.Cancel
                MyBase.Close()
            Case "Previous"
                Me.CurrentWizardStepIndex -= 1

            Case "Next"
                ' A chooser step cannot be left with an empty selection, while title-only steps
                ' always advance.
                If Me.CurrentWizardStep.ShowColumnChooser = True AndAlso Me.CurrentWizardStep.SelectedColumnNames.Count = 0 Then
                    CoreFunctions.ShowMessage("Please select one or more columns", "Pivot Table")
                Else
                    Me.CurrentWizardStepIndex += 1
                End If

        End Select
    End Sub

    Private Sub RefreshColumnLists()
        '//-- Refresh Available Columns list
        Me.lvAvailableColumns.Items.Clear()
        For Each ColumnName As String In AvailableColumnNames
            Dim ColumnItem As Infragistics.Win.UltraWinListView.UltraListViewItem

            ' Numeric columns are always offered, but non-numeric ones only on steps without
            ' NumericColumnsOnly. On the summary step, text columns therefore stay in the pool but
            ' are not listed.
            If ReportShared.isNumericColumn(Me.DataSource.Table.Columns(ColumnName)) Then
                ColumnItem = lvAvailableColumns.Items.Add(ColumnName, ColumnName)
                ColumnItem.Appearance.Image = My.Resources.Numeric16
            Else
                If Not Me.CurrentWizardStep.NumericColumnsOnly Then
                    ColumnItem = lvAvailableColumns.Items.Add(ColumnName, ColumnName)
                    ColumnItem.Appearance.Image = My.Resources.Alpha16
                End If
            End If
        Next


        '//-- Refresh Selected Columns list
        Me.lvSelectedColumns.Items.Clear()
        ' Selected names are listed regardless of NumericColumnsOnly, each with its numeric or
        ' text icon.
        For Each ColumnName As String In Me.CurrentWizardStep.SelectedColumnNames
            Dim ColumnItem As Infragistics.Win.UltraWinListView.UltraListViewItem
            ColumnItem = lvSelectedColumns.Items.Add(ColumnName, ColumnName)

            If ReportShared.isNumericColumn(Me.DataSource.Table.Columns(ColumnName)) Then
                ColumnItem.Appearance.Image = My.Resources.Numeric16
            Else
                ColumnItem.Appearance.Image = My.Resources.Alpha16
            End If
        Next

    End Sub

    Private Sub btnSelectSingle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectSingle.Click
        ' An add happens only while the step has no selection yet, so this button puts at most one
        ' column into each step. The name then moves from the shared pool into the step's list,
        ' which is the form's own row, column or summary list.
        If Me.lvAvailableColumns.SelectedItems.Count = 1 AndAlso Me.lvSelectedColumns.Items.Count = 0 Then
            Me.CurrentWizardStep.SelectedColumnNames.Add(lvAvailableColumns.SelectedItems(0).Text)
            AvailableColumnNames.Remove(lvAvailableColumns.SelectedItems(0).Text)

            RefreshColumnLists()
        End If
    End Sub

    Private Sub btnRemoveSingle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveSingle.Click
        If Me.lvSelectedColumns.SelectedItems.Count = 1 Then
            Me.CurrentWizardStep.SelectedColumnNames.Remove(lvSelectedColumns.SelectedItems(0).Text)
            ' The removed name goes back to the end of the pool, so it can appear further down the
            ' list than its grid position.
            AvailableColumnNames.Add(lvSelectedColumns.SelectedItems(0).Text)

            RefreshColumnLists()
        End If
    End Sub
End Class
