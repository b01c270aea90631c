' Lets a user adjust a 3D column chart preview with checkboxes and a scale slider. Initialize
' fills the preview chart, from an embedded preset or from the analysis chart's settings, then
' calls ResetOptions to copy those chart values into the controls. Each change handler writes its
' control's value back to the chart, and the shared Reset flag silences the handlers while
' ResetOptions sets the controls.
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.Win.UltraWinChart
Imports System.IO

Public Class ChartOptions3DColumn
    Implements IChartOption

    Private m_ChartExample As UltraChart
    Private m_AnalysisChart As AnalysisChart
    ''' <summary>
    ''' True only while ResetOptions runs, so that setting the controls in code is not written back
    ''' to the chart.
    ''' </summary>
    Private Reset As Boolean = False

    ''' <summary>
    ''' ChartTypeKey is not read here. The 3D scale is copied only in the non-default branch;
    ''' otherwise it keeps the preset's value.
    ''' </summary>
    Sub Initialize(ChartExample As UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize

        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        If (SetToDefault) Then
            ' The resource name is built from this type's namespace, e.g.
            ' "Tortenix.Insight.Chart.Default3DColumn.xml", so the namespace and the embedded file
            ' name must stay in step.
            Using defaultXML As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".Default3DColumn.xml")
                m_ChartExample.LoadPreset(defaultXML, True)
            End Using
            ' Turned on after the preset loads, so the defaults always show labels and the legend.
            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = True
            m_ChartExample.Legend.Visible = True
            m_ChartExample.Axis.X.Labels.SeriesLabels.Visible = True

        Else
            m_ChartExample.Axis.Y.Labels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
            m_ChartExample.Transform3D.Scale = AnalysisChart.ChartControl.Transform3D.Scale
            m_ChartExample.Axis.X.Labels.SeriesLabels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.SeriesLabels.Visible
        End If

        ' Runs after the chart values above are set, because it reads them.
        ResetOptions()
        MyBase.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions

        ' prevent applying changes to chart
        Reset = True

        ' reset user control values
        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' CInt rounds the single-precision scale for the slider, for example 37.6 becomes 38.
        trackScale.Value = CInt(m_ChartExample.Transform3D.Scale)

        ' reset analysis chart subclass values
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = False

        ' allow changes to chart
        Reset = False
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYLabels.CheckedChanged

        If Me.Reset Then Exit Sub

        m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXLabels.CheckedChanged

        If Me.Reset Then Exit Sub

        m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged

        If Me.Reset Then Exit Sub

        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub

    Private Sub trackScale_ValueChanged1(sender As Object, e As EventArgs) Handles trackScale.ValueChanged

        If Me.Reset Then Exit Sub

        m_ChartExample.Transform3D.Scale = CSng(trackScale.Value)
    End Sub

End Class
