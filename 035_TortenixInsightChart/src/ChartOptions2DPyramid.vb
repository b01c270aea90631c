' Configures a pyramid chart preview through an options pane with a legend checkbox. Initialize
' must run first: it stores the target chart, optionally loads the embedded pyramid preset, and
' then calls ResetOptions, which dereferences that stored chart.
Imports Infragistics.UltraChart.Resources.Appearance
Imports System.Reflection

Public Class ChartOptions2DPyramid
    Implements IChartOption

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart

    ''' <summary>
    ''' Re-initalize options pane for current chart
    ''' </summary>
    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize

        ' Set the chart to be modified by options pane
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        ' Apply the preset
        If SetToDefault Then
            Using Stream As System.IO.Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace + ".Default2DPyramid.xml")
                m_ChartExample.LoadPreset(Stream, True)
            End Using
            m_ChartExample.Legend.Visible = True
        Else
            ' When not resetting to defaults, the preview copies the live analysis chart's legend
            ' visibility.
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
        End If

        ' Update pane values from chart settings
        ResetOptions()

        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' If this changes Checked, CheckedChanged fires and writes the same value back to the
        ' legend, so the two stay in step without looping.
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' These are re-applied on each reset and override any preset values: column 0 supplies row
        ' labels, values are not zero aligned, and rows and columns are not swapped.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False
        m_ChartExample.Legend.DataAssociation = Infragistics.UltraChart.Shared.Styles.ChartTypeData.DefaultData

    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub
End Class
