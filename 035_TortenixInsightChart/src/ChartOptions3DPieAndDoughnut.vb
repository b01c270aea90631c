' Provides a legend option and fixed data settings for a 3D pie or doughnut preview chart.
' Initialize keeps the chart-type key, loads an embedded XML preset or copies the legend
' visibility from the analysis chart, and then calls ResetOptions. ResetOptions sets the legend
' checkbox, the data layout, the legend data association and the concentric mode from that key.
Imports System.IO
Imports System.Reflection
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Resources

Public Class ChartOptions3DPieAndDoughnut
    Implements IChartOption

#Region "Private Members"
    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    Private m_ChartTypeKey As String
#End Region


    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        'initialize all needed variables
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart
        m_ChartTypeKey = ChartTypeKey


        ' The preset is loaded first so the legend setting that follows overrides whatever it
        ' contains.
        If SetToDefault Then
            Using strm As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace + ".Default3DPieAndDoughnut.xml")
                m_ChartExample.LoadPreset(strm, True)
            End Using
            m_ChartExample.Legend.Visible = True
        Else
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
        End If

        ResetOptions()
        Me.Dock = DockStyle.Fill

    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' No guard flag exists here, so this raises chkShowLegend_CheckedChanged, which writes the
        ' same value back to Legend.Visible.
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        'set up correct row and column info - hide row labels
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        ' Unlike the line and spline options, values are not zero-aligned and rows and columns are
        ' not swapped.
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False

        'set default legend data association
        m_ChartExample.Legend.DataAssociation = ChartTypeData.DefaultData

        'set pie chart format
        'don't reset middleofhole=false - this will lose ability to reposition the pie minimum and maximum values
        'in concentric doughtnut ChartOptions
        If (m_ChartTypeKey = "3DConcentricDoughnut") Then
            m_ChartExample.DoughnutChart.Concentric = True
        Else
            m_ChartExample.DoughnutChart.Concentric = False
        End If

    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub

End Class
