' Lets the user adjust a 3D line or spline preview chart through checkboxes and a scale trackbar.
' Initialize stores the preview chart and the analysis chart. It then either loads an embedded XML
' preset or copies label, legend and 3D-scale settings from the analysis chart's control. Finally
' it calls ResetOptions, which fills the option controls from the preview chart and fixes its data
' layout. After that, each control's event handler writes its value straight back to the preview
' chart unless the Reset flag is raised.
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Resources

Public Class ChartOptions3DLineAndSpline
    Implements IChartOption

#Region "Private Members"
    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    ''' <summary>
    ''' True only while ResetOptions is filling the controls, so the handlers below don't push those
    ''' programmatic changes back into the chart.
    ''' </summary>
    Private Reset As Boolean = False

#End Region

    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        'initialize all needed variables
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        ' The preset replaces the preview's settings, and the visibility flags are then forced on;
        ' Transform3D.Scale is not copied in this branch, so the scale comes from the preset.
        If SetToDefault Then
            Using strm As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace + ".Default3DLineAndSpline.xml")
                m_ChartExample.LoadPreset(strm, True)
            End Using

            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = True
            m_ChartExample.Legend.Visible = True
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = True
        Else
            ' Mirrors the live analysis chart so the preview starts from what the user already
            ' sees.
            m_ChartExample.Axis.Y.Labels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.SeriesLabels.Visible
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
            m_ChartExample.Transform3D.Scale = AnalysisChart.ChartControl.Transform3D.Scale
        End If

        ResetOptions()
        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' Setting Checked or Value below raises the CheckedChanged and ValueChanged handlers; the
        ' flag makes them skip their writes.
        Reset = True

        'update option controls
        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' CInt rounds the Single scale to the nearest integer, with halves going to even (42.5
        ' becomes 42), and the result must lie within the trackbar's Minimum to Maximum or the
        ' assignment throws.
        trackScale.Value = CInt(m_ChartExample.Transform3D.Scale)

        'set up correct row and column info
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        ' Column 0 supplies the row labels, values are plotted from zero, and rows and columns are
        ' swapped for this chart type.
        m_ChartExample.Data.SwapRowsAndColumns = True

        Reset = False
    End Sub

    'click event for Show Y Axis Labels Option
    Private Sub chkShowYLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowYLabels.CheckedChanged
        If Not Reset Then m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
    End Sub

    'click event for Show X Axis Labels Option
    Private Sub chkShowXLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowXLabels.CheckedChanged
        If Not Reset Then m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
    End Sub

    'click event for Show Legend Option
    Private Sub chkShowLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        If Not Reset Then m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub

    'on change, update chart preview
    Private Sub trackScale_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackScale.ValueChanged
        ' Converts the integer trackbar position back to the Single the chart's 3D scale expects.
        If Not Reset Then m_ChartExample.Transform3D.Scale = CSng(trackScale.Value)
    End Sub

End Class
