''' <summary>
''' Option panel for 3D point charts that ties two extent trackbars and four visibility checkboxes
''' to a preview chart. Initialize stores both charts, can load an embedded default preset, and then
''' fills the controls. Each control's change handler writes its value straight back to the preview
''' chart, and ResetOptions refills the controls from that chart. Initialize must run before any
''' handler fires, because the handlers use the stored preview chart.
''' </summary>
Public Class ChartOptions3DPoint
    Implements IChartOption

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    Public Sub Initialize(ChartExample As Infragistics.Win.UltraWinChart.UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize
        ' The fields are assigned first because setting the controls below raises their change
        ' handlers, and those handlers use m_ChartExample.
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        ' The controls below are filled from the preset when defaults were loaded, else from the
        ' analysis chart.
        If SetToDefault Then
            ' The resource name is built from this class's namespace, so the XML must be embedded
            ' under that same namespace prefix.
            Using defaultStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".Default3DPoint.xml")
                m_ChartExample.LoadPreset(defaultStream, True)
            End Using
        End If

        ' With defaults, the controls mirror the preview chart that was just loaded. Otherwise
        ' they take the analysis chart's values, and any assignment that changes a control pushes
        ' that value into the preview chart through the handlers below.
        Dim source As Infragistics.Win.UltraWinChart.UltraChart = If(SetToDefault, m_ChartExample, AnalysisChart.ChartControl)
        trackYExtent.Value = source.Axis.Y.Extent
        trackXExtent.Value = source.Axis.X.Extent

        chkShowYLabels.Checked = source.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = source.Axis.X.Labels.Visible
        chkShowYSeriesLabels.Checked = source.Axis.Y.Labels.SeriesLabels.Visible
        chkShowLegend.Checked = source.Legend.Visible
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Re-reads the current preview-chart settings into the controls.
    ''' </summary>
    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' A control whose value changes here writes the same value back to the preview chart
        ' through its handler, so the chart itself is left as it was.
        trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        trackXExtent.Value = m_ChartExample.Axis.X.Extent

        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        chkShowYSeriesLabels.Checked = m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
    End Sub

    Private Sub trackYExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackYExtent.ValueChanged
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
