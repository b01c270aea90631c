' Runs the settings panel for a 3D funnel preview chart. Initialize stores both charts. It then
' either loads an embedded default preset and shows the legend, or copies legend visibility from
' the analysis chart. Finally it calls ResetOptions to sync the checkbox and fix the data
' settings, and the checkbox handler writes changes back to the preview.
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.Win.UltraWinChart

Public Class ChartOptions3DFunnel
    Implements IChartOption

    Dim m_ChartExample As UltraChart
    Dim m_AnalysisChart As AnalysisChart

    Public Sub Initialize(ChartExample As UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize

        Me.m_ChartExample = ChartExample
        Me.m_AnalysisChart = AnalysisChart

        If SetToDefault Then

            ' The resource name is the class namespace plus the file name, so the XML must be
            ' embedded under that namespace.
            Using s As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType.Namespace & ".Default3DFunnel.xml")
                m_ChartExample.LoadPreset(s, True)
            End Using

            m_ChartExample.Legend.Visible = True

        Else

            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible

        End If

        ResetOptions()

        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions

        chkShowLegend.Checked = m_ChartExample.Legend.Visible

        ' These apply on every reset and override whatever the preset set, with column 0 supplying
        ' the row labels.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False
        m_ChartExample.Legend.DataAssociation = ChartTypeData.DefaultData

    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub
End Class
