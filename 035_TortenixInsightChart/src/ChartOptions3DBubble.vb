' Provides an options panel for a 3D bubble chart whose track bars and check boxes drive a preview
' chart. Initialize stores the preview and analysis charts, can load an embedded default preset
' into the preview, then fills the controls from one of the two charts. Each change handler writes
' its control's value straight to the preview chart, and ResetOptions refills the controls from
' that preview.
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.UltraChart.Data
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Data.Series
Public Class ChartOptions3DBubble
    Inherits System.Windows.Forms.UserControl
    Implements IChartOption

    ''' <summary>
    ''' Preview chart that every handler edits; it stays Nothing until Initialize runs.
    ''' </summary>
    Dim m_ChartExample As UltraChart
    Dim m_AnalysisChart As AnalysisChart
    Public Sub Initialize(ByVal ChartExample As UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        ' Both fields are set before any control value is assigned, because those assignments fire
        ' handlers that write to m_ChartExample.
        Me.m_ChartExample = ChartExample
        Me.m_AnalysisChart = AnalysisChart
        If SetToDefault Then
            ' The preset resource is found under this class's namespace plus Default3DBubble.xml.
            Using XML As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default3DBubble.xml")
                Me.m_ChartExample.LoadPreset(XML, True)
            End Using
        End If
        ' When defaulting, the freshly loaded preview is the source; otherwise the analysis
        ' chart's settings are read and, through the handlers, copied into the preview.
        Dim source As UltraChart = If(SetToDefault, m_ChartExample, AnalysisChart.ChartControl)
        Me.trackYExtent.Value = source.Axis.Y.Extent
        Me.trackXExtent.Value = source.Axis.X.Extent
        Me.chkShowYLabels.Checked = source.Axis.Y.Labels.Visible
        Me.chkShowXLabels.Checked = source.Axis.X.Labels.Visible
        Me.chkShowYSeriesLabels.Checked = source.Axis.Y.Labels.SeriesLabels.Visible
        Me.chkShowLegend.Checked = source.Legend.Visible

        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Reads from the preview only, so the controls match whatever that chart currently holds.
    ''' </summary>
    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        Me.trackYExtent.Value = Me.m_ChartExample.Axis.Y.Extent
        Me.trackXExtent.Value = Me.m_ChartExample.Axis.X.Extent
        Me.chkShowYLabels.Checked = Me.m_ChartExample.Axis.Y.Labels.Visible
        Me.chkShowXLabels.Checked = Me.m_ChartExample.Axis.X.Labels.Visible
        Me.chkShowYSeriesLabels.Checked = Me.m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible
        Me.chkShowLegend.Checked = Me.m_ChartExample.Legend.Visible
    End Sub

    ''' <summary>
    ''' Track bar values are taken as axis extents as they are.
    ''' </summary>
    Private Sub trackYExtent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackYExtent.ValueChanged
        Me.m_ChartExample.Axis.Y.Extent = Me.trackYExtent.Value
    End Sub
    Private Sub chkShowYSeriesLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowYSeriesLabels.CheckedChanged
        Me.m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = Me.chkShowYSeriesLabels.Checked
    End Sub
    Private Sub chkShowYLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowYLabels.CheckedChanged
        Me.m_ChartExample.Axis.Y.Labels.Visible = Me.chkShowYLabels.Checked
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowXLabels.CheckedChanged
        Me.m_ChartExample.Axis.X.Labels.Visible = Me.chkShowXLabels.Checked
    End Sub
    Private Sub trackXExtent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackXExtent.ValueChanged
        Me.m_ChartExample.Axis.X.Extent = Me.trackXExtent.Value

    End Sub
    ''' <summary>
    ''' Toggles only the legend's visibility on the preview chart.
    ''' </summary>
    Private Sub chkShowLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        Me.m_ChartExample.Legend.Visible = Me.chkShowLegend.Checked
    End Sub
End Class
