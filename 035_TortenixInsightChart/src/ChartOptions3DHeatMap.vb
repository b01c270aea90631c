' Binds trackbars and checkboxes to the axis extents, label visibility and legend of a 3D heat map
' preview. With SetToDefault, the preview loads an embedded preset and ResetOptions reads it back
' into the controls. Otherwise, the controls take the analysis chart's values. Either way, each
' control's change handler pushes its value into the preview.
Imports Infragistics.Win.UltraWinChart

Public Class ChartOptions3DHeatMap
    Implements IChartOption

    Dim m_ChartExample As UltraChart
    Dim m_AnalysisChart As AnalysisChart

    Public Sub Initialize(ChartExample As UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize

        Me.m_ChartExample = ChartExample
        Me.m_AnalysisChart = AnalysisChart

        If SetToDefault Then

            ' The resource name is this class's namespace plus the XML file name.
            Using s As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType.Namespace & ".Default3DHeatMap.xml")
                m_ChartExample.LoadPreset(s, True)
            End Using

            ResetOptions()

        Else

        ' When an assigned value differs from the control's current one, its change handler fires
        ' and copies it onto the preview. This is how the analysis chart's settings reach the
        ' preview on this path.
        trackYExtent.Value = AnalysisChart.ChartControl.Axis.Y.Extent
        trackXExtent.Value = AnalysisChart.ChartControl.Axis.X.Extent

        chkShowYLabels.Checked = AnalysisChart.ChartControl.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = AnalysisChart.ChartControl.Axis.X.Labels.Visible

        chkShowYSeriesLabels.Checked = AnalysisChart.ChartControl.Axis.Y.Labels.SeriesLabels.Visible

        chkShowLegend.Checked = AnalysisChart.ChartControl.Legend.Visible

        End If

        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Reads the preview back into the controls.
    ''' </summary>
    Public Sub ResetOptions() Implements IChartOption.ResetOptions

        ' Does the same as the Else branch of Initialize, but reads from the preview rather than
        ' the analysis chart.
        trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        trackXExtent.Value = m_ChartExample.Axis.X.Extent

        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible

        chkShowYSeriesLabels.Checked = m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible

        chkShowLegend.Checked = m_ChartExample.Legend.Visible

    End Sub

    Private Sub trackYExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackYExtent.ValueChanged
        ' Only the preview axis changes here; the analysis chart is not touched.
        m_ChartExample.Axis.Y.Extent = trackYExtent.Value
    End Sub

    Private Sub chkShowYSeriesLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYSeriesLabels.CheckedChanged
        m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = chkShowYSeriesLabels.Checked
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYLabels.CheckedChanged
        m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXLabels.CheckedChanged
        m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
    End Sub

    Private Sub trackXExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackXExtent.ValueChanged
        m_ChartExample.Axis.X.Extent = trackXExtent.Value
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub
End Class
