''' <summary>
''' Lets the user edit a line or spline chart preview. Initialize either loads the embedded default
''' preset and turns on the axis labels, series labels and legend, or copies those settings and both
''' axis extents from the analysis chart's control. ResetOptions then loads the preview's state into
''' the trackbars and checkboxes. While it does so, the Reset flag is True, so each change handler
''' skips writing back. After that, each control edits one preview property directly.
''' </summary>
Public Class ChartOptions2DLineAndSpline
    Implements IChartOption

    Dim m_ChartExample As Infragistics.Win.UltraWinChart.UltraChart
    Dim m_AnalysisChart As AnalysisChart

    Public Sub Initialize(ByVal ChartExample As Infragistics.Win.UltraWinChart.UltraChart, ByVal AnalysisChart As AnalysisChart, ByVal ChartTypeKey As String, Optional ByVal SetToDefault As Boolean = False) Implements IChartOption.Initialize

        m_ChartExample = ChartExample
        m_AnalysisChart = AnalysisChart

        If SetToDefault Then
            Using str As System.IO.Stream = _
                Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType.Namespace & ".Default2DLineAndSpline.xml")
                m_ChartExample.LoadPreset(str, True)
            End Using
            m_ChartExample.Axis.Y.Labels.Visible = True
            m_ChartExample.Axis.X.Labels.Visible = True
            m_ChartExample.Legend.Visible = True
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = True
        Else
            m_ChartExample.Axis.Y.Labels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.Visible
            m_ChartExample.Axis.X.Labels.Visible = AnalysisChart.ChartControl.Axis.X.Labels.Visible
            m_ChartExample.Axis.Y.Labels.SeriesLabels.Visible = AnalysisChart.ChartControl.Axis.Y.Labels.SeriesLabels.Visible
            m_ChartExample.Legend.Visible = AnalysisChart.ChartControl.Legend.Visible
            ' The extents are copied only here. In the default branch the preset's extents stay as
            ' they are.
            m_ChartExample.Axis.Y.Extent = AnalysisChart.ChartControl.Axis.Y.Extent
            m_ChartExample.Axis.X.Extent = AnalysisChart.ChartControl.Axis.X.Extent
        End If

        ' This runs after both branches, so the controls show the final state of the preview.
        ResetOptions()

        Me.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' While this is True, the control handlers below ignore the change events that ResetOptions
    ''' raises by setting control values.
    ''' </summary>
    Dim Reset As Boolean = False

    Public Sub ResetOptions() Implements IChartOption.ResetOptions
        Reset = True
        ' A TrackBar throws if Value is outside Minimum..Maximum, so each axis extent must fit the
        ' trackbar's range.
        trackYExtent.Value = m_ChartExample.Axis.Y.Extent
        trackXExtent.Value = m_ChartExample.Axis.X.Extent
        chkShowYLabels.Checked = m_ChartExample.Axis.Y.Labels.Visible
        chkShowXLabels.Checked = m_ChartExample.Axis.X.Labels.Visible
        chkShowLegend.Checked = m_ChartExample.Legend.Visible
        m_ChartExample.Data.RowLabelsColumn = 0
        m_ChartExample.Data.UseRowLabelsColumn = True
        ' Unlike the funnel options, this aligns the data to zero and swaps rows and columns.
        m_ChartExample.Data.ZeroAligned = True
        m_ChartExample.Data.SwapRowsAndColumns = True
        ' This is cleared only when every step above succeeds. If one throws, Reset stays True and
        ' every handler stops updating the preview.
        Reset = False
    End Sub

    ''' <summary>
    ''' Each handler follows the same pattern: outside a reset, it copies its control's value into
    ''' one property of the preview.
    ''' </summary>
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
