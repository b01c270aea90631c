' Lets the user adjust a preview 3D bar chart and writes each change straight onto it. Initialize
' keeps the preview and the analysis chart, then either loads the embedded default preset and
' turns labels, legend and Z axis on, or copies those visibility settings and the 3D scale from
' the analysis chart's control. ResetOptions then pushes the preview's state into the check boxes
' and the scale track bar and fixes the data layout. The Reset field is raised during that push,
' so the change handlers, which copy each control back onto the preview, don't write while the
' form is being filled.
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Resources

Public Class ChartOptions3DBar 
    Implements Tortenix.Insight.Chart.IChartOption


#Region "Private Variables"
    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    ''' <summary>
    ''' True only while ResetOptions fills the controls; every handler below skips its write while
    ''' it is set.
    ''' </summary>
    Dim Reset As Boolean = False
#End Region


#Region "IChartOption"

#Region "Procedure: Initialize"
    Public Sub Initialize(ChartExample As Infragistics.Win.UltraWinChart.UltraChart, _
                          AnalysisChart As AnalysisChart, _
                          ChartTypeKey As String, _
                          Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize
        'First, store the modified chart example
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        ' On the default path the 3D scale comes from the loaded preset rather than from the
        ' analysis chart.
        If SetToDefault = True Then


            'Then set the options to the default options for bar charts
            Using meStream As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default3DBar.xml")
                m_ChartExample.LoadPreset(meStream, True)
            End Using
            CType(m_ChartExample.Axis.Y.Labels, AxisLabelAppearanceBase).Visible = True
            CType(m_ChartExample.Axis.X.Labels, AxisLabelAppearanceBase).Visible = True
            m_ChartExample.Legend.Visible = True
            CType(m_ChartExample.Axis.Y.Labels.SeriesLabels, AxisLabelAppearanceBase).Visible = True
            CType(m_ChartExample.Axis.Z.Labels.SeriesLabels, AxisLabelAppearanceBase).Visible = True
            m_ChartExample.Axis.Z.Visible = True
        Else
            ' Only visibility flags and the scale are carried over; the rest of the preview keeps
            ' whatever it already had.
            CType(m_ChartExample.Axis.Y.Labels, AxisLabelAppearanceBase).Visible = _
                CType(AnalysisChart.ChartControl.Axis.Y.Labels, AxisLabelAppearanceBase).Visible

            CType(m_ChartExample.Axis.X.Labels, AxisLabelAppearanceBase).Visible = _
                CType(AnalysisChart.ChartControl.Axis.X.Labels, AxisLabelAppearanceBase).Visible

            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible

            m_ChartExample.Transform3D.Scale = AnalysisChart.ChartControl.Transform3D.Scale

            CType(m_ChartExample.Axis.Y.Labels.SeriesLabels, AxisLabelAppearanceBase).Visible = _
                CType(AnalysisChart.ChartControl.Axis.Y.Labels.SeriesLabels, AxisLabelAppearanceBase).Visible

            m_ChartExample.Axis.Z.Visible = AnalysisChart.ChartControl.Axis.Z.Visible
        End If

        'Reset the options and show them on the form
        ResetOptions()

        'Finally, dock the form in the parent control
        Me.Dock = DockStyle.Fill
    End Sub
#End Region

#Region "Procedure: ResetOptions"
    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        Reset = True
        chkShowYLabels.Checked = CType(m_ChartExample.Axis.Y.Labels, AxisLabelAppearanceBase).Visible
        chkShowXLabels.Checked = CType(m_ChartExample.Axis.X.Labels, AxisLabelAppearanceBase).Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        chkShowZLabels.Checked = m_ChartExample.Axis.Z.Visible
        ' CType rounds the scale to the nearest integer, halves to even, so 62.5 shows as 62; a
        ' value outside the track bar's Minimum to Maximum range makes this assignment throw.
        trackScale.Value = CType(m_ChartExample.Transform3D.Scale, Integer)

        ' The data layout is reapplied on each reset: column 0 supplies row labels, values are
        ' zero aligned, and rows and columns are swapped.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = True
        Reset = False
    End Sub
#End Region

#End Region

    Private Sub chkShowYLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYLabels.CheckedChanged
        ' Fires also when ResetOptions sets Checked; the Reset check stops that from rewriting the
        ' value just read.
        If Reset = False Then CType(m_ChartExample.Axis.Y.Labels, AxisLabelAppearanceBase).Visible = chkShowYLabels.Checked
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXLabels.CheckedChanged
        If Reset = False Then CType(m_ChartExample.Axis.X.Labels, AxisLabelAppearanceBase).Visible = chkShowXLabels.Checked
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        If Reset = False Then m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub

    Private Sub trackScale_ValueChanged(sender As Object, e As EventArgs) Handles trackScale.ValueChanged
        If Reset = False Then m_ChartExample.Transform3D.Scale = trackScale.Value
    End Sub

    Private Sub chkShowZLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowZLabels.CheckedChanged
        ' This box toggles the whole Z axis, not only its labels.
        If Reset = False Then m_ChartExample.Axis.Z.Visible = chkShowZLabels.Checked
    End Sub
End Class
