' Edits a bubble chart's axis extents, axis and series label visibility and legend visibility
' through a panel of track bars and check boxes. Initialize must run first: it stores the preview
' chart and the analysis chart, can load an embedded default preset into the preview, and fills
' the controls from one of the two charts. After that, each control's change handler writes its
' value into the preview chart only, and ResetOptions reloads the controls from the preview chart.
Imports Infragistics.UltraChart.Data

Imports Tortenix.Insight
Public Class ChartOptions2DBubble
    Implements IChartOption
    ''' <summary>
    ''' Preview chart that every change handler writes to; it stays Nothing until Initialize runs.
    ''' </summary>
    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart

    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        If SetToDefault Then
            ' The embedded preset is found by this class's namespace plus the file name, so it is
            ' tied to the namespace the class lives in.
            Using ChartStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default2DBubble.xml")

                m_ChartExample.LoadPreset(ChartStream, True)
            End Using
        End If

        ' With the default preset loaded, the controls mirror the preview chart; otherwise they
        ' take the live analysis chart's current settings.
        Dim source As Infragistics.Win.UltraWinChart.UltraChart = If(SetToDefault, m_ChartExample, AnalysisChart.ChartControl)
        ' Setting these values raises the change handlers, so the preview chart also picks up each
        ' value that differs from its own.
        Me.trackYExtent.Value = source.Axis.Y.Extent
        Me.trackXExtent.Value = source.Axis.X.Extent
        chkShowYLabels.Checked = source.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = source.Axis.X.Labels.Visible
        chkShowYSeriesLabels.Checked = source.Axis.Y.Labels.SeriesLabels.Visible
        chkShowLegend.Checked = source.Legend.Visible

        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' Reads back from the preview chart, which holds the settings as last applied by the
        ' handlers or by Initialize.
        Me.trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        Me.trackXExtent.Value = m_ChartExample.Axis.X.Extent
        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        Me.chkShowYSeriesLabels.Checked = m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
    End Sub

    Private Sub trackYExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackYExtent.ValueChanged
        m_ChartExample.Axis.Y.Extent = Me.trackYExtent.Value
    End Sub


    Private Sub chkShowYSeriesLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYSeriesLabels.CheckedChanged
        m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = Me.chkShowYSeriesLabels.Checked
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYLabels.CheckedChanged
        m_ChartExample.Axis.Y.Labels.Visible = Me.chkShowYLabels.Checked
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXLabels.CheckedChanged
        m_ChartExample.Axis.X.Labels.Visible = Me.chkShowXLabels.Checked
    End Sub

    Private Sub trackXExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackXExtent.ValueChanged
        m_ChartExample.Axis.X.Extent = Me.trackXExtent.Value
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = Me.chkShowLegend.Checked
    End Sub


End Class
