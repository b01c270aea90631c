''' <summary>
''' Lets the user adjust a preview area chart's axis extents, axis label visibility and legend
''' visibility. Initialize stores the preview chart and the analysis chart. It then either loads an
''' embedded default preset or copies the analysis chart's current settings. Finally it calls
''' ResetOptions to bring the track bars and check boxes in line with the preview chart. The Reset
''' flag is raised during that sync so the change handlers do not write the controls' values back
''' into the chart. At any other time, each handler pushes its control's new value to the matching
''' chart property.
''' </summary>
Public Class ChartOptions2DArea
    Implements IChartOption

    Dim m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Dim m_AnalysisChart As AnalysisChart
    ''' <summary>
    ''' True only while ResetOptions is filling the controls; every change handler checks it and
    ''' does nothing while it is set.
    ''' </summary>
    Dim Reset As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize
        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        If SetToDefault Then
            Dim oStream As System.IO.Stream
            Dim oAsm As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' The resource name is built from this class's namespace, so the XML must be embedded
            ' under that same namespace to be found.
            oStream = oAsm.GetManifestResourceStream(Me.GetType().Namespace & ".Default2DArea.xml")
            Using oStream
                m_ChartExample.LoadPreset(oStream, True)
            End Using
            ' Label and legend visibility are forced on after the preset loads, whatever the
            ' preset itself specifies.
            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = True
            m_ChartExample.Legend.Visible = True
        Else
            ' Without defaults, the preview starts from the analysis chart's live visibility and
            ' extent settings.
            m_ChartExample.Axis.Y.Labels.Visible = m_AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = m_AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Legend.Visible = m_AnalysisChart.ChartControl.Legend.Visible
            m_ChartExample.Axis.Y.Extent = m_AnalysisChart.ChartControl.Axis.Y.Extent
            m_ChartExample.Axis.X.Extent = m_AnalysisChart.ChartControl.Axis.X.Extent
        End If

        ' Runs after either branch so the controls show whatever the preview chart now holds.
        ResetOptions()
        Me.Dock = DockStyle.Fill

    End Sub

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        Reset = True
        ' Setting Value raises ValueChanged; the Reset flag keeps that from echoing back into the
        ' chart. A TrackBar throws if the extent is outside its Minimum to Maximum range.
        Me.trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        Me.trackXExtent.Value = m_ChartExample.Axis.X.Extent

        Me.chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        Me.chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        Me.chkShowLegend.Checked = m_ChartExample.Legend.Visible
        ' These data settings are reapplied on every reset: row labels come from column 0, values
        ' are zero-aligned, and rows and columns are swapped.
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = True
        Reset = False
    End Sub

    Private Sub trackYExtent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackYExtent.ValueChanged
        If Not Reset Then
            m_ChartExample.Axis.Y.Extent = trackYExtent.Value
        End If
    End Sub

    Private Sub chkShowYLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowYLabels.CheckedChanged
        If Not Reset Then
            m_ChartExample.Axis.Y.Labels.Visible = chkShowYLabels.Checked
        End If
    End Sub

    Private Sub chkShowXLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowXLabels.CheckedChanged
        If Not Reset Then
            m_ChartExample.Axis.X.Labels.Visible = chkShowXLabels.Checked
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the Y extent: the slider value goes straight to the axis extent unless a
    ''' reset is in progress.
    ''' </summary>
    Private Sub trackXExtent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackXExtent.ValueChanged
        If Not Reset Then
            m_ChartExample.Axis.X.Extent = trackXExtent.Value
        End If
    End Sub

    Private Sub chkShowLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLegend.CheckedChanged
        If Not Reset Then
            m_ChartExample.Legend.Visible = chkShowLegend.Checked
        End If
    End Sub

End Class
