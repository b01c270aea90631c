''' <summary>
''' Lets the user pick one label column and any number of numeric series columns from a DataView,
''' and previews the result on a supplied grid and chart. Initialize stores the view and controls,
''' fills the label combo, builds the series check list and draws the first preview. After that,
''' changing the label or a check state rebuilds the preview through BuildExampleData. BindChartData
''' then copies the same label and checked series into an AnalysisChart. The Initialised flag is
''' shared by the handlers so that changes made by the code itself do not trigger extra preview
''' rebuilds.
''' </summary>
Public Class ChartDataType1
    Implements IChartData

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_GridExample As Infragistics.Win.UltraWinGrid.UltraGrid
    Private m_DataView As DataView
    ''' <summary>
    ''' Stays False until Initialize has built the series list, and is cleared while that list is
    ''' rebuilt, so the two event handlers do nothing during those steps.
    ''' </summary>
    Private Initialised As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Label candidates exclude Guid columns. Non-numeric columns are listed first and numeric ones
    ''' after, so a text column is the default label whenever one exists.
    ''' </summary>
    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal GridExample As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal DataView As DataView) Implements IChartData.Initialize

        ' Store the inputs
        m_ChartExample = ChartExample
        m_GridExample = GridExample
        m_DataView = DataView
        Dock = DockStyle.Fill

        Dim list As New ArrayList

        ' Numeric and Guid types skip to the next column, and every other type falls through to
        ' list.Add.
        For Each SeriesColumn As DataColumn In m_DataView.Table.Columns

            Select Case SeriesColumn.DataType.ToString.ToLower
                Case "system.guid"
                    Continue For
                Case "system.int16"
                    Continue For
                Case "system.int32"
                    Continue For
                Case "system.int64"
                    Continue For
                Case "system.bigint"
                    Continue For
                Case "system.double"
                    Continue For
                Case "system.decimal"
                    Continue For
                Case "system.single"
                    Continue For
                Case "system.byte"
                    Continue For
                Case Else

            End Select

            list.Add(SeriesColumn.ColumnName)
        Next

        ' Canvas the valid valued columns
        For Each SeriesColumn As DataColumn In m_DataView.Table.Columns

            ' The empty numeric Case bodies fall through to list.Add, because Visual Basic cases
            ' never run on into the next case. Guid and every other type skip the column.
            Select Case SeriesColumn.DataType.ToString.ToLower
                Case "system.guid"
                    Continue For
                Case "system.int16"

                Case "system.int32"

                Case "system.int64"

                Case "system.bigint"

                Case "system.double"

                Case "system.decimal"

                Case "system.single"

                Case "system.byte"

                Case Else
                    Continue For
            End Select

            list.Add(SeriesColumn.ColumnName)
        Next

        ' Display the columns to the combos etc
        cbxLabel.DataSource = list
        ' The table needs at least one non-Guid column, or list(0) fails. Initialised is still
        ' False here on the first call, so the ValueChanged handler does nothing yet.
        cbxLabel.Value = list(0)
        cbxLabel.DisplayLayout.Bands(0).Columns(0).Width = cbxLabel.Width

        ' Display the series columns we can consider

        ' Clear the list so we can rebuild it!
        lvSeriesColumns.Items.Clear()

        ' Build the series column list
        BuildSeriesColumnList()

        ' Mark as initialised
        Initialised = True

        ' Re-build the example data
        BuildExampleData()


    End Sub

    ''' <summary>
    ''' The flag is cleared while the list is rebuilt, because BuildSeriesColumnList sets check
    ''' states. Each change would otherwise raise ItemCheckStateChanged and rebuild the preview once
    ''' per change. It is rebuilt once at the end instead.
    ''' </summary>
    Private Sub cbxLabel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxLabel.ValueChanged

        ' If we're OK to process soemthing
        If Initialised = True Then

            ' Don't run this again
            Initialised = False

            ' Re-build the list
            BuildSeriesColumnList()

            ' We're OK to process again
            Initialised = True

            ' Re-build the example data
            BuildExampleData()

        End If
    End Sub

    Private Sub lvSeriesColumns_ItemCheckStateChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ItemCheckStateChangedEventArgs) Handles lvSeriesColumns.ItemCheckStateChanged

        ' Re-build the example data
        If Initialised = True Then
            BuildExampleData()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the series list in step with the label. The column now used as the label is removed,
    ''' and any numeric column that is missing and isn't the label is added.
    ''' </summary>
    Private Sub BuildSeriesColumnList()

        ' Remove the xAxis column from the list so we don't nclude tht one
        If lvSeriesColumns.Items.Exists(cbxLabel.Value) Then
            ' Items are matched on Value, which holds the column name, the same string used as the
            ' item key.
            For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSeriesColumns.Items
                If itm.Value = cbxLabel.Value Then
                    lvSeriesColumns.Items.Remove(itm)
                    Exit For
                End If
            Next
        End If

        ' Build the series column list
        Dim ItemCount As Integer = 0
        For Each SeriesColumn As DataColumn In m_DataView.Table.Columns

            ' Existing items keep their check state. Only the first column added during this call
            ' is checked. Example: if the label moves from the numeric column Sales to the text
            ' column Name, Sales is the only item added, so ItemCount becomes 1 and Sales is
            ' checked.
            If Not lvSeriesColumns.Items.Exists(SeriesColumn.ColumnName) And SeriesColumn.ColumnName <> cbxLabel.Value Then

                Select Case SeriesColumn.DataType.ToString.ToLower
                    Case "system.guid"
                        Continue For
                    Case "system.int16", "system.int32", "system.int64", "system.bigint", "system.byte"
                        Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvSeriesColumns.Items.Add(SeriesColumn.ColumnName, SeriesColumn.ColumnName)
                        itm.Appearance.Image = New System.Drawing.Bitmap(My.Resources.Integer16)
                        ItemCount += 1
                        If ItemCount < 2 Then itm.CheckState = CheckState.Checked
                        Continue For
                    Case "system.double", "system.decimal", "system.single"
                        Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvSeriesColumns.Items.Add(SeriesColumn.ColumnName, SeriesColumn.ColumnName)
                        itm.Appearance.Image = New System.Drawing.Bitmap(My.Resources.Double16)
                        ItemCount += 1
                        If ItemCount < 2 Then itm.CheckState = CheckState.Checked
                        Continue For
                    Case Else
                        Continue For
                End Select

            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a column list with the label first and then the checked series in list order.
    ''' ChartData turns that list into a table, which is shown in both the preview grid and the
    ''' preview chart.
    ''' </summary>
    Private Sub BuildExampleData()

        Dim ColumnList As New List(Of DataColumn)

        ' Add the xAxis column
        ColumnList.Add(New DataColumn(cbxLabel.Value, m_DataView.Table.Columns(cbxLabel.Value).dataType))

        ' Add the selected series columns
        For Each lviItem As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSeriesColumns.Items
            If lviItem.CheckState = CheckState.Checked Then
                ColumnList.Add(New DataColumn(lviItem.Value, m_DataView.Table.Columns(lviItem.Value).dataType))
            End If
        Next

        Dim ChartData As New ChartData
        Dim dt As System.Data.DataTable = ChartData.GetChartData(m_DataView, ColumnList, True)

        ' Clear down the existing data
        m_GridExample.DataSource = Nothing

        ' Update the grid
        m_GridExample.DataSource = dt

        ' Update the chart
        m_ChartExample.DataSource = dt
        ' The chart needs an explicit DataBind after its DataSource changes for the new table to
        ' be drawn.
        m_ChartExample.DataBind()

    End Sub

    ''' <summary>
    ''' Uses the same label and checked series as the preview, but writes them into the
    ''' AnalysisChart's own Columns collection after clearing it. That collection is then what is
    ''' passed to ChartData.
    ''' </summary>
    Public Sub BindChartData(ByVal AnalysisChart As AnalysisChart) Implements IChartData.BindChartData

        ' Clear the collection
        AnalysisChart.Columns.Clear()

        ' Add the xAxis column
        AnalysisChart.Columns.Add( _
            New DataColumn( _
                cbxLabel.Value, _
                m_DataView.Table.Columns( _
                    cbxLabel.Value).dataType))

        ' Add the selecetd items
        For Each lviItem As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSeriesColumns.Items

            If lviItem.CheckState = CheckState.Checked Then
                AnalysisChart.Columns.Add(
                    New DataColumn(
                        lviItem.Value,
                        m_DataView.Table.Columns(
                            lviItem.Value).dataType))
            End If

        Next

        ' Populate the data
        Dim ChartData As New ChartData
        ' Passes False where the preview passes True, and assigns the table without calling
        ' DataBind.
        AnalysisChart.ChartControl.DataSource = ChartData.GetChartData(m_DataView, AnalysisChart.Columns, False)

    End Sub
End Class
