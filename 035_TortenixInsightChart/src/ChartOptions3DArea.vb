' Provides the option controls for a 3D area chart preview. Initialize stores the preview chart
' and the analysis chart, then sets up the preview one of two ways: it loads a preset embedded in
' the assembly, or it copies visibility and scale from the analysis chart's control. Next it calls
' ResetOptions, which copies the preview chart's state into the checkboxes and scale trackbar and
' reapplies the row-label data settings. Each change handler writes its control's value straight
' back to the preview chart.
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.Win

Public Class ChartOptions3DArea
    Implements IChartOption

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    ''' <summary>
    ''' True only while ResetOptions runs; every handler checks it so that setting the controls
    ''' there does not write their change events back into the chart.
    ''' </summary>
    Dim Reset As Boolean = False

    Public Sub Initialize(ChartExample As Infragistics.Win.UltraWinChart.UltraChart,
                          AnalysisChart As AnalysisChart,
                          ChartTypeKey As String,
                          Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        If SetToDefault Then
            ' The resource name is built from this type's namespace, so the embedded preset must
            ' sit under the same namespace prefix.
            Using ScatterChartTemplate As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default3DArea.xml")
                m_ChartExample.LoadPreset(ScatterChartTemplate, True)
            End Using

            ' These visibility settings are applied after the preset loads, so they override
            ' whatever the preset holds.
            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = True

            m_ChartExample.Legend.Visible = True
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = True
            m_ChartExample.Axis.Z.Labels.SeriesLabels.Visible = True
            m_ChartExample.Axis.Z.Visible = True
        Else
            ' Only these settings are copied; Z-axis series labels keep the preview chart's
            ' current value on this path.
            m_ChartExample.Axis.Y.Labels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
            m_ChartExample.Transform3D.Scale = AnalysisChart.ChartControl.Transform3D.Scale
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.SeriesLabels.Visible
            m_ChartExample.Axis.Z.Visible = AnalysisChart.ChartControl.Axis.Z.Visible
        End If

        ' Runs after the chart settings above so the controls show the chart's final state.
        ResetOptions()

        Me.Dock = DockStyle.Fill

    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        Reset = True

        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        chkShowZLabels.Checked = m_ChartExample.Axis.Z.Visible
        ' The trackbar holds whole numbers, so the scale is rounded; 72.6 becomes 73, and 72.5
        ' becomes 72 because Math.Round rounds halves to even.
        trackScale.Value = Math.Round(m_ChartExample.Transform3D.Scale, 0)

        'Re-add the row labels for 3d charts as the default has wide labels making the graph too small.
        m_ChartExample.Data.RowLabelsColumn = 0
        ' These data settings are reapplied on every reset, whichever setup path ran first.
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = True

        Reset = False
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYLabels.CheckedChanged
        If Reset Then Exit Sub
        m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXLabels.CheckedChanged
        If Reset Then Exit Sub
        m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        If Reset Then Exit Sub
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub

    Private Sub trackScale_ValueChanged(sender As Object, e As EventArgs) Handles trackScale.ValueChanged
        If Reset Then Exit Sub
        ' The trackbar's integer position becomes the Single scale, so the chart's scale is always
        ' a whole number after the user drags.
        m_ChartExample.Transform3D.Scale = CType(trackScale.Value, Single)
    End Sub

    Private Sub chkShowZLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowZLabels.CheckedChanged
        If Reset Then Exit Sub
        m_ChartExample.Axis.Z.Visible = chkShowZLabels.Checked
    End Sub

End Class
