''' <summary>
''' A settings panel for a 2D scatter chart that edits a sample chart through track bars and check
''' boxes. Initialize must run first: it stores the sample and analysis charts, can load a bundled
''' preset into the sample chart, and then fills the controls. Each change handler copies one
''' control's value into the sample chart, so setting a control in code also updates that chart.
''' ResetOptions refills the controls from the sample chart.
''' </summary>
Public Class ChartOptions2DScatter
    Implements IChartOption
    Private m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Private m_AnalysisChart As AnalysisChart

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        ' Assigned before any control is set, because each assignment below can raise a change
        ' handler that writes to this field.
        Me.m_ChartExample = ChartExample
        Me.m_AnalysisChart = AnalysisChart
        If SetToDefault Then
            ' The resource name is the class's namespace plus the file name, so moving the class
            ' to another namespace changes which resource is found.
            Using stream As System.IO.Stream = System.Reflection.[Assembly].GetExecutingAssembly().GetManifestResourceStream(Me.[GetType]().Namespace + ".Default3DScatter.xml")
                m_ChartExample.LoadPreset(stream, True)
            End Using
        End If

        ' Values come from the analysis chart, or from the preset when defaults were loaded, and
        ' the change handlers copy them into the sample chart. An extent outside the track bar's 0–255 range makes setting Value throw.
        Dim source As Infragistics.Win.UltraWinChart.UltraChart = If(SetToDefault, m_ChartExample, AnalysisChart.ChartControl)
        Me.trackYExtent.Value = source.Axis.Y.Extent
        Me.trackXExtent.Value = source.Axis.X.Extent

        Me.chkShowYLabels.Checked = source.Axis.Y.Labels.Visible
        Me.chkShowXLabels.Checked = source.Axis.X.Labels.Visible
        Me.chkShowYSeriesLabels.Checked = source.Axis.Y.Labels.SeriesLabels.Visible

        Me.chkShowLegend.Checked = source.Legend.Visible

        ' Fill docking lets the panel take the full size of whatever container hosts it.
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Reads back from the sample chart, so the handlers this raises write the same values back and
    ''' leave the chart unchanged.
    ''' </summary>
    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        Me.trackYExtent.Value = Me.m_ChartExample.Axis.Y.Extent
        Me.trackXExtent.Value = Me.m_ChartExample.Axis.X.Extent

        Me.chkShowYLabels.Checked = Me.m_ChartExample.Axis.Y.Labels.Visible
        Me.chkShowXLabels.Checked = Me.m_ChartExample.Axis.X.Labels.Visible
        Me.chkShowYSeriesLabels.Checked = Me.m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible

        Me.chkShowLegend.Checked = Me.m_ChartExample.Legend.Visible
    End Sub

    ''' <summary>
    ''' Only the sample chart is changed here; the analysis chart passed to Initialize is only read,
    ''' and only when defaults are not loaded.
    ''' </summary>
    Private Sub trackYExtent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackYExtent.ValueChanged
        Me.m_ChartExample.Axis.Y.Extent = Me.trackYExtent.Value
    End Sub

    Private Sub chkShowYSeriesLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowYSeriesLabels.CheckedChanged
        Me.m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = Me.chkShowYSeriesLabels.Checked
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowYLabels.CheckedChanged
        Me.m_ChartExample.Axis.Y.Labels.Visible = Me.chkShowYLabels.Checked
    End Sub
    Private Sub chkShowXLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowXLabels.CheckedChanged
        Me.m_ChartExample.Axis.X.Labels.Visible = Me.chkShowXLabels.Checked
    End Sub
    Private Sub trackXExtent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackXExtent.ValueChanged
        Me.m_ChartExample.Axis.X.Extent = Me.trackXExtent.Value
    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        Me.m_ChartExample.Legend.Visible = Me.chkShowLegend.Checked
    End Sub
End Class
