''' <summary>
''' Option panel for 3D pyramid charts that exposes only legend visibility. Initialize sets the
''' preview chart's legend either from the preset path or from the analysis chart, then calls
''' ResetOptions. ResetOptions syncs the checkbox and also forces the preview chart's data layout.
''' </summary>
Public Class ChartOptions3DPyramid
    Implements IChartOption

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    Public Sub Initialize(ChartExample As Infragistics.Win.UltraWinChart.UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        If SetToDefault Then
            Using defaultStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".Default3DPyramid.xml")
                m_ChartExample.LoadPreset(defaultStream, True)
            End Using
            ' After a preset load, the legend is turned on whatever the preset says. Otherwise it
            ' copies the analysis chart's setting, so the checkbox shows that setting.
            m_ChartExample.Legend.Visible = True
        Else
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
        End If

        ResetOptions()

        Me.Dock = DockStyle.Fill

        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' Column 0 supplies the row labels, rows are not swapped with columns, and values are not
        ' zero-aligned. These settings are applied again on every reset, not only during
        ' Initialize.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False
        m_ChartExample.Legend.DataAssociation = Infragistics.UltraChart.Shared.Styles.ChartTypeData.Default
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub
End Class
