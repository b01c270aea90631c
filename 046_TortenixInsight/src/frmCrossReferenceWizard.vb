Imports Tortenix.CoreV4

''' <summary>
''' Builds a cross reference dataset: the rows of the source collection are grouped by the key
''' columns chosen here, and a group is kept when any of its rows meets every condition listed.
''' AnalysisWorkspace.frmCrossReferenceWizard_Completed builds the dataset from the choices.
''' </summary>
Public Class frmCrossReferenceWizard
    Inherits frmBase

    Friend Event Completed(ByVal AnalysisDataCollection As AnalysisDataCollection, ByVal SourceAnalysisDataCollection As AnalysisDataCollection, ByVal KeyColumnNames As List(Of String), ByVal ResultMatchColumnFilters As List(Of TortenixColumnFilter))

    Private m_AnalysisDataCollection As AnalysisDataCollection
    Private m_SourceAnalysisDataCollection As AnalysisDataCollection
    Private m_SourceTable As DataTable

    Friend WithEvents lblStepTitle As Label
    Friend WithEvents lblKeyColumns As Label
    Friend WithEvents lstKeyColumns As CheckedListBox
    Friend WithEvents lblFilters As Label
    Friend WithEvents dgFilters As DataGridView
    Friend WithEvents btnCreateDataset As Button
    Friend WithEvents btnQuit As Button

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "InsightCrossReferenceWizard"
    End Sub

    Public Sub New()
        MyBase.New()
        Me.Text = "Cross Reference Dataset"
        Me.ClientSize = New Size(560, 420)
        Me.StartPosition = FormStartPosition.CenterParent

        lblStepTitle = New Label With {.Text = "Choose the columns that identify a record, then the conditions one of its rows must meet for the record to be kept.", .Location = New Point(12, 9), .Size = New Size(536, 32)}
        lblKeyColumns = New Label With {.Text = "Key Columns:", .Location = New Point(12, 46), .AutoSize = True}
        lstKeyColumns = New CheckedListBox With {.Location = New Point(12, 64), .Size = New Size(180, 300), .CheckOnClick = True, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left}
        lblFilters = New Label With {.Text = "Result Conditions:", .Location = New Point(204, 46), .AutoSize = True}
        dgFilters = New DataGridView With {.Location = New Point(204, 64), .Size = New Size(344, 300), .AllowUserToAddRows = True, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        btnCreateDataset = New Button With {.Text = "Create Dataset", .Location = New Point(356, 378), .Size = New Size(100, 28), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        btnQuit = New Button With {.Text = "Quit", .Location = New Point(462, 378), .Size = New Size(86, 28), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

        Dim MatchColumn As New DataGridViewComboBoxColumn With {.Name = "MatchType", .HeaderText = "Match"}
        MatchColumn.Items.AddRange([Enum].GetNames(GetType(TortenixColumnFilter.ColumnFilterComparisonOperator)))
        dgFilters.Columns.Add(New DataGridViewComboBoxColumn With {.Name = "ColumnName", .HeaderText = "Column"})
        dgFilters.Columns.Add(MatchColumn)
        dgFilters.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ComparisonValue", .HeaderText = "Value"})

        Me.Controls.AddRange(New Control() {lblStepTitle, lblKeyColumns, lstKeyColumns, lblFilters, dgFilters, btnCreateDataset, btnQuit})
        Me.AcceptButton = btnCreateDataset
        Me.CancelButton = btnQuit
    End Sub

    ''' <summary>
    ''' Offers the source grid's visible columns; the choices are delivered through Completed
    ''' before the form closes.
    ''' </summary>
    Public Function NewDataset(ByVal AnalysisDataCollection As AnalysisDataCollection, ByVal SourceAnalysisDataCollection As AnalysisDataCollection) As System.Windows.Forms.DialogResult
        m_AnalysisDataCollection = AnalysisDataCollection
        m_SourceAnalysisDataCollection = SourceAnalysisDataCollection
        m_SourceTable = SourceAnalysisDataCollection.DataSource.Tables(0)

        Dim ColumnList As DataGridViewComboBoxColumn = DirectCast(dgFilters.Columns("ColumnName"), DataGridViewComboBoxColumn)
        For Each dgColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In SourceAnalysisDataCollection.dgAnalysis.DisplayLayout.Bands(0).Columns
            ' Hidden columns are left out of the new dataset, so they can't be matched on either.
            If Not dgColumn.Hidden AndAlso m_SourceTable.Columns.Contains(dgColumn.Key) Then
                lstKeyColumns.Items.Add(dgColumn.Key)
                ColumnList.Items.Add(dgColumn.Key)
            End If
        Next

        Return MyBase.ShowDialog()
    End Function

    Private Sub btnCreateDataset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateDataset.Click
        Dim KeyColumnNames As New List(Of String)
        For Each Item As Object In lstKeyColumns.CheckedItems
            KeyColumnNames.Add(CStr(Item))
        Next
        If KeyColumnNames.Count = 0 Then
            CoreFunctions.ShowMessage("Please select one or more key columns", "Cross Reference Dataset")
            Exit Sub
        End If

        Dim Filters As New List(Of TortenixColumnFilter)
        For Each Row As DataGridViewRow In dgFilters.Rows
            If Row.IsNewRow OrElse Row.Cells("ColumnName").Value Is Nothing OrElse Row.Cells("MatchType").Value Is Nothing Then Continue For
            Dim ColumnName As String = CStr(Row.Cells("ColumnName").Value)
            Dim DataType As Type = m_SourceTable.Columns(ColumnName).DataType
            Dim MatchType As TortenixColumnFilter.ColumnFilterComparisonOperator = CType([Enum].Parse(GetType(TortenixColumnFilter.ColumnFilterComparisonOperator), CStr(Row.Cells("MatchType").Value)), TortenixColumnFilter.ColumnFilterComparisonOperator)
            Dim Value As Object = If(Row.Cells("ComparisonValue").Value, "")
            Try
                Value = Convert.ChangeType(Value, DataType)
            Catch ex As Exception
                CoreFunctions.ShowMessage("The value " & CStr(Value) & " does not suit the column " & ColumnName, "Cross Reference Dataset")
                Exit Sub
            End Try
            Filters.Add(New TortenixColumnFilter(ColumnName, MatchType, DataType, Value))
        Next

        lblStepTitle.Text = "Building new Dataset - Please Wait..........."
        Application.DoEvents()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        RaiseEvent Completed(m_AnalysisDataCollection, m_SourceAnalysisDataCollection, KeyColumnNames, Filters)
        MyBase.Close()
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        MyBase.Close()
    End Sub

End Class
