' Binds a panel of trackbars and checkboxes to the axis extents, label visibility and legend of a
' step-line example chart. Initialize must run first: it stores both charts, can load an embedded
' preset into the example chart, and then fills the controls. Each control's change handler writes
' its value straight into the example chart. Filling the controls from the analysis chart
' therefore also copies those settings onto the example chart. ResetOptions refreshes the controls
' from the example chart's current state.
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinEditors
Imports System.IO

Public Class ChartOptions2DStepLine
    Implements IChartOption
    Private m_ChartExample As UltraChart
    Private m_AnalysisChart As AnalysisChart

    Public Sub Initialize(ChartExample As UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, _
                          Optional SetToDefault As Boolean = False) _
                          Implements IChartOption.Initialize
        ' Both fields are set before any control is touched, because setting a control fires its
        ' handler, and the handler uses m_ChartExample.
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart
        If SetToDefault = True Then
            ' The preset's resource name is this type's namespace followed by
            ' ".Default2DStep.xml". The Using block disposes the stream once the preset is loaded.
            Using stream As Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default2DStep.xml") 'Load the xml file that contains the preset
                m_ChartExample.LoadPreset(stream, True)
            End Using
        End If

        ' Load the controls with values from the chart, or from the preset when defaults were loaded
        Dim source As UltraChart = If(SetToDefault, m_ChartExample, AnalysisChart.ChartControl)
        trackYExtent.Value = source.Axis.Y.Extent
        trackXExtent.Value = source.Axis.X.Extent
        chkShowYLabels.Checked = source.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = source.Axis.X.Labels.Visible
        chkShowYSeriesLabels.Checked = source.Axis.Y.Labels.SeriesLabels.Visible
        chkShowLegend.Checked = source.Legend.Visible
        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' Values are read back from the example chart, so any handler that fires writes the same
        ' value and leaves the chart unchanged.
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
