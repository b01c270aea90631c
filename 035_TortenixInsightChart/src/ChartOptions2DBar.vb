Public Class ChartOptions2DBar
    Implements IChartOption

    'Chart Options 2D Bar Form

    Dim m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart 'set chart on the form
    Dim m_AnalysisChart As AnalysisChart
    ''' <summary>
    ''' While True, the control handlers skip writing to the preview, so syncing the controls from
    ''' the chart does not write their values back to it.
    ''' </summary>
    Dim Reset As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub Initialize(ChartExample As Infragistics.Win.UltraWinChart.UltraChart, AnalysisChart As AnalysisChart, ChartTypeKey As String, Optional SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        'If Set To Default is option is selected create the chart with default values
        'else get values from the Analysis Chart
        If SetToDefault Then
            ' The resource name is built from this type's namespace, so the embedded file must be
            ' named "Tortenix.Insight.Chart.Default2DBar.xml".
            Using PresetStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default2DBar.xml")
                m_ChartExample.LoadPreset(PresetStream, True)
            End Using
            ' Label, legend and series-label visibility are forced on here, whatever the preset
            ' holds; only the extents come from the preset.
            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = True
            m_ChartExample.Legend.Visible = True
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = True
        Else
            m_ChartExample.Axis.Y.Labels.Visible = m_AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = m_AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = m_AnalysisChart.ChartControl.Axis.Y.Labels.SeriesLabels.Visible
            m_ChartExample.Legend.Visible = m_AnalysisChart.ChartControl.Legend.Visible
            m_ChartExample.Axis.Y.Extent = m_AnalysisChart.ChartControl.Axis.Y.Extent
            m_ChartExample.Axis.X.Extent = m_AnalysisChart.ChartControl.Axis.X.Extent
        End If
        ' This must run after the preview is configured, because it reads the preview to fill the
        ' controls.
        ResetOptions()

        Me.Dock = DockStyle.Fill
    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        'this sub is called to pull info from the existing chart to set on the chart example
        Reset = True
        ' Both track bars run from 0 to 255, and an Extent outside that range makes this
        ' assignment throw.
        trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        trackXExtent.Value = m_ChartExample.Axis.X.Extent
        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        chkShowYSeriesLabels.Checked = m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible

        chkShowLegend.Checked = m_ChartExample.Legend.Visible

        ' These data settings are applied on every reset: column 0 supplies the row labels, and
        ' rows and columns are swapped.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = True

        Reset = False
    End Sub

    Private Sub trackYExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackYExtent.ValueChanged

        'set the chart's Y Extent based on track scroll
        If Not Reset Then
            m_ChartExample.Axis.Y.Extent = trackYExtent.Value
        End If
    End Sub

    Private Sub chkShowYSeriesLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYSeriesLabels.CheckedChanged
        'show Y series labels or not
        If Not Reset Then
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = chkShowYSeriesLabels.Checked
        End If
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowYLabels.CheckedChanged
        'show Y labels or not
        If Not Reset Then
            m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
        End If
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXLabels.CheckedChanged
        'show X labels or not
        If Not Reset Then
            m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
        End If
    End Sub

    Private Sub trackXExtent_ValueChanged(sender As Object, e As EventArgs) Handles trackXExtent.ValueChanged
        'set the Chart's X Extent based on track scroll
        If Not Reset Then
            m_ChartExample.Axis.X.Extent = trackXExtent.Value
        End If
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged
        'show the chart legend or not
        If Not Reset Then
            m_ChartExample.Legend.Visible = chkShowLegend.Checked
        End If
    End Sub


End Class
