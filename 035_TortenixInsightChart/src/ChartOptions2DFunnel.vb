''' <summary>
''' Lets the user edit a funnel chart preview. Initialize keeps the preview chart and the analysis
''' chart. It then either loads the embedded default preset and shows the legend, or copies the
''' legend visibility from the analysis chart's control. ResetOptions then sets the checkbox from
''' the preview and fixes the data layout, and the legend checkbox writes straight back to the
''' preview.
''' </summary>
Public Class ChartOptions2DFunnel
    Implements IChartOption

    Dim m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Dim m_AnalysisChart As AnalysisChart

    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart
        If SetToDefault Then
            ' The resource name is the class's namespace plus the file name, so the XML must be
            ' embedded under that same namespace to be found.
            Using str As System.IO.Stream = _
                Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default2DFunnel.xml")
                m_ChartExample.LoadPreset(str, True)
            End Using
            m_ChartExample.Legend.Visible = True
        Else
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
        End If
        ' This must run after the legend is set, because it copies Legend.Visible into the
        ' checkbox.
        ResetOptions()
        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' A changed Checked value raises CheckedChanged, which writes the same value back to the
        ' legend. There is no guard here because the result is the same.
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = False
        m_ChartExample.Data.SwapRowsAndColumns = False

        m_ChartExample.Legend.DataAssociation = Infragistics.UltraChart.Shared.Styles.ChartTypeData.DefaultData
    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        m_ChartExample.Legend.Visible = chkShowLegend.Checked
    End Sub
End Class
