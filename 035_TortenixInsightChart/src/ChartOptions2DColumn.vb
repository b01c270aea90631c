''' <summary>
''' Provides an options panel that edits a preview 2D column chart. Initialize stores the preview
''' chart and the analysis chart, then sets the preview's label, legend and extent settings: in
''' default mode from an embedded preset, otherwise by copying them from the analysis chart's
''' control. ResetOptions then loads those values into the check boxes and track bars. Each
''' control's change handler writes its value back to the preview chart, but only while the Reset
''' flag is False, so filling the controls from code does not echo back. Initialize must run before
''' any handler, because the handlers use m_ChartExample.
''' </summary>
Public Class ChartOptions2DColumn
    Implements IChartOption

    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart
    Private Reset As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart
        Reset = True

        If SetToDefault Then
            'Load specific preset settings
            Using sr As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default2DColumn.xml")
                m_ChartExample.LoadPreset(sr, True)
            End Using

            'Want to show y-axis and NOT show x-axis. Get's changed from not being set in the preset
            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = False

            'Want to show legend. Get's changed from not being set.
            m_ChartExample.Legend.Visible = True

            'Want to show series labels
            m_ChartExample.Axis.X.Labels.SeriesLabels.Visible = True
        Else
            ' Axis extents are copied only in this branch; in default mode they come from whatever
            ' the preset holds.
            m_ChartExample.Axis.Y.Labels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
            m_ChartExample.Axis.Y.Extent = AnalysisChart.ChartControl.Axis.Y.Extent
            m_ChartExample.Axis.X.Extent = AnalysisChart.ChartControl.Axis.X.Extent
            m_ChartExample.Axis.X.Labels.SeriesLabels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.SeriesLabels.Visible
        End If

        ' Runs after the chart settings are final, so the controls show the values just applied.
        ResetOptions()
        Me.Dock = DockStyle.Fill
    End Sub


    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        ' Assigning Value or Checked below raises the change handlers; Reset makes them skip their
        ' write-back. A TrackBar throws if Value falls outside its Minimum and Maximum, so the
        ' chart extents must lie in the track bar ranges.
        Reset = True
        trackXExtent.Value = m_ChartExample.Axis.X.Extent
        trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        Me.chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        Me.chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        Me.chkShowXSeriesLabels.Checked = m_ChartExample.Axis.X.Labels.SeriesLabels.Visible
        Me.chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' These data settings are forced on every reset: column 0 supplies the row labels, bars
        ' are zero-aligned, and rows and columns are never swapped.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = False
        Reset = False
    End Sub

#Region "Get and Set variables"
    ''' <summary>
    ''' Moving the bar to 40 sets the X axis extent to 40 immediately.
    ''' </summary>
    Private Sub trackXExtent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackXExtent.ValueChanged
        If Not Reset Then
            m_ChartExample.Axis.X.Extent = trackXExtent.Value
        End If
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowYLabels.CheckedChanged
        If Not Reset Then
            m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
        End If
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowXLabels.CheckedChanged
        If Not Reset Then
            m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
        End If
    End Sub

    Private Sub trackYExtent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackYExtent.ValueChanged
        If Not Reset Then
            m_ChartExample.Axis.Y.Extent = trackYExtent.Value
        End If
    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        If Not Reset Then
            m_ChartExample.Legend.Visible = chkShowLegend.Checked
        End If
    End Sub

    Private Sub chkShowXSeriesLabels_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowXSeriesLabels.CheckedChanged
        If Not Reset Then
            m_ChartExample.Axis.X.Labels.SeriesLabels.Visible = chkShowXSeriesLabels.Checked
        End If
    End Sub
#End Region
End Class
