''' <summary>
''' Lets the user pick a label column and a numeric series column from a DataView, shows a preview
''' of the result in a grid and a chart, and copies the chosen pair onto an AnalysisChart.
''' Initialize must run first: it stores the controls and view, fills the label list and then the
''' series list, and builds the first preview. The Initialised flag is shared by the ValueChanged
''' handlers, so they ignore changes made while the lists are being filled. BindChartData reads the
''' same two selections as the preview.
''' </summary>
Public Class ChartDataType2
    Implements IChartData

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_GridExample As Infragistics.Win.UltraWinGrid.UltraGrid
    Private m_DataView As DataView

    ''' <summary>
    ''' Stays False until Initialize has filled both lists. This stops the handlers from building a
    ''' preview while either selection is still unset.
    ''' </summary>
    Private Initialised As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal GridExample As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal DataView As DataView) Implements IChartData.Initialize

        m_ChartExample = ChartExample
        m_GridExample = GridExample
        m_DataView = DataView

        Me.Dock = DockStyle.Fill

        ' Non-numeric, non-GUID columns go in first and numeric columns after them, so a text
        ' column is the default label. For example, Name (String), Id (Guid) and Sales (Decimal)
        ' give the list Name, Sales.
        Dim ArList As New ArrayList

        For Each dc As DataColumn In m_DataView.Table.Columns
            Select Case dc.DataType.ToString.ToLower
                Case "system.guid"
                    'do not add GUID
                Case "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single", "system.byte"
                    'Do not add numerics
                Case Else
                    ArList.Add(dc.ColumnName)
            End Select
        Next

        For Each dc As DataColumn In m_DataView.Table.Columns
            Select Case dc.DataType.ToString.ToLower
                Case "system.guid"
                    'do not add GUID
                Case "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single", "system.byte"
                    ArList.Add(dc.ColumnName)
                Case Else
                    'Do not add alphanumerics
            End Select
        Next

        cbxLabel.DataSource = ArList
        ' Initialised is still False here, so this assignment does not make the handler rebuild
        ' anything.
        cbxLabel.Value = ArList(0)

        'Set the width of the columns in the drop downs.
        cbxLabel.DisplayLayout.Bands(0).Columns(0).Width = cbxLabel.Width

        ' The series list leaves out the current label column, so it has to be built after
        ' cbxLabel.Value is set.
        BuildSeriesColumnList()

        Initialised = True

        BuildExampleData()

    End Sub

    Private Sub cbxLabel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxLabel.ValueChanged
        If Initialised Then
            ' The flag is cleared so that setting cbxSeries.Value inside BuildSeriesColumnList
            ' does not start its own preview. The preview is then built once below, and only if a
            ' series column remains.
            Initialised = False
            BuildSeriesColumnList()
            Initialised = True
            If cbxSeries.Value IsNot Nothing Then
                BuildExampleData()
            End If
        End If

    End Sub

    Private Sub cbxSeries_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSeries.ValueChanged
        If Initialised Then
            BuildExampleData()
        End If

    End Sub

    Private Sub BuildSeriesColumnList()

        Dim ArList As New ArrayList

        For Each dc As DataColumn In m_DataView.Table.Columns
            ' The label column is left out so one column is not used as both label and series. When
            ' no other numeric column exists the series is left empty.
            If dc.ColumnName <> cbxLabel.Value Then
                Select Case dc.DataType.ToString.ToLower
                    Case "system.guid"
                        'do not add GUID
                    Case "system.int16", "system.int32", "system.int64", "system.bigint", "system.double", "system.decimal", "system.single", "system.byte"
                        ArList.Add(dc.ColumnName)
                    Case Else
                        'Do not add alphanumerics
                End Select
            End If
        Next

        cbxSeries.DataSource = ArList
        ' If the label is the only numeric column, for example Sales in the list Name, Sales, the
        ' list is empty and the series is cleared.
        If ArList.Count > 0 Then
            cbxSeries.Value = ArList(0)
        Else
            cbxSeries.Value = Nothing
        End If

        'Set the width of the columns in the drop downs.
        cbxSeries.DisplayLayout.Bands(0).Columns(0).Width = cbxSeries.Width

    End Sub

    Private Sub BuildExampleData()

        Dim ExampleColumnList As New List(Of DataColumn)
        ' The preview uses new DataColumns that copy the name and type of the two selected
        ' columns. GetChartData gets True here and False in BindChartData.
        ExampleColumnList.Add(New DataColumn(cbxLabel.Value, m_DataView.Table.Columns.Item(cbxLabel.Value).dataType))
        ExampleColumnList.Add(New DataColumn(cbxSeries.Value, m_DataView.Table.Columns.Item(cbxSeries.Value).dataType))

        Dim cd As New ChartData
        Dim dt As DataTable = cd.GetChartData(m_DataView, ExampleColumnList, True)

        'populate the gridbase preview
        m_GridExample.DataSource = Nothing
        m_GridExample.DataSource = dt

        'populate the chart preview
        m_ChartExample.DataSource = dt
        m_ChartExample.DataBind()

    End Sub

    Public Sub BindChartData(ByVal AnalysisChart As AnalysisChart) Implements IChartData.BindChartData

        ' Clearing first leaves the chart with just the label and series columns, in that order,
        ' which matches the preview.
        AnalysisChart.Columns.Clear()
        AnalysisChart.Columns.Add(New DataColumn(cbxLabel.Value, m_DataView.Table.Columns.Item(cbxLabel.Value).dataType))
        AnalysisChart.Columns.Add(New DataColumn(cbxSeries.Value, m_DataView.Table.Columns.Item(cbxSeries.Value).dataType))

        Dim cd As New ChartData
        AnalysisChart.ChartControl.DataSource = cd.GetChartData(m_DataView, AnalysisChart.Columns, False)


    End Sub
End Class
