' Backs a legend checkbox for a 3D cone chart preview. Initialize loads the embedded cone preset
' or copies legend visibility from the analysis chart. It then calls ResetOptions, which sets the
' checkbox and reapplies fixed data settings.
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.Win.UltraWinChart
Imports System.IO
Imports Infragistics.UltraChart.Shared.Styles

Public Class ChartOptions3DCone
    Implements IChartOption

    Private m_ChartExample As UltraChart
    Private m_AnalysisChart As AnalysisChart

    Sub Initialize(ChartExample As UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize

        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart


        If (SetToDefault) Then
            Using defaultXML As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".Default3DCone.xml")
                m_ChartExample.LoadPreset(defaultXML, True)
            End Using
            m_ChartExample.Legend.Visible = True
        Else
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
        End If

        ResetOptions()
        MyBase.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions

        ' There is no guard flag here, so this can raise CheckedChanged. Its handler writes the
        ' same value back, which leaves the legend unchanged.
        chkShowLegend.Checked = m_ChartExample.Legend.Visible

        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        ' Unlike the column options, values are not aligned to zero, and the legend lists one
        ' entry per data column.
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False
        m_ChartExample.Legend.DataAssociation = ChartTypeData.ColumnData
    End Sub


    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged

        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub

End Class
