' Configures a pie or doughnut chart preview through an options pane with a legend checkbox.
' Initialize stores the target chart, optionally loads the embedded default preset, and then calls
' ResetOptions, which syncs the checkbox and re-applies a fixed data mapping. After that, the
' checkbox handler pushes each toggle back to the chart's legend.
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Data
Imports System.Reflection

Public Class ChartOptions2DPieAndDoughnut
    Implements IChartOption

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    Private m_ChartTypeKey As String

    ''' <summary>
    ''' Re-initalize options pane for current chart
    ''' </summary>
    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize

        ' Set the chart to be modified by options pane
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        'Save Chart Type
        m_ChartTypeKey = ChartTypeKey

        ' Apply the preset
        If SetToDefault Then
            ' The preset comes from a resource embedded in this assembly and named after this
            ' class's namespace, so the XML must be built into the same assembly under that
            ' namespace.
            Using Stream As System.IO.Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace + ".Default2DPieAndDoughnut.xml")
                m_ChartExample.LoadPreset(Stream, True)
            End Using
            m_ChartExample.Legend.Visible = True
        Else
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
        End If

        ' Update pane values from chart settings
        ResetOptions()

        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' These settings run after any preset load, so they override the preset's data mapping:
        ' the first column supplies row labels and rows and columns are not swapped.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False
        m_ChartExample.Legend.DataAssociation = Infragistics.UltraChart.Shared.Styles.ChartTypeData.DefaultData

        ' Only the exact key "ConcentricDoughnut" turns concentric rings on; every other key,
        ' including Nothing, turns them off.
        If m_ChartTypeKey = "ConcentricDoughnut" Then
            DirectCast(m_ChartExample.DoughnutChart, PieChartAppearance).Concentric = True
        Else
            DirectCast(m_ChartExample.DoughnutChart, PieChartAppearance).Concentric = False
        End If
    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub
End Class
