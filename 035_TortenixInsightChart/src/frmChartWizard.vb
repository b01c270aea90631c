''' <summary>
''' A modal dialog that lets the user pick a chart type, options, a style preset and a data layout
''' on the preview chart ChartExample, then copies the result onto an AnalysisChart supplied by the
''' caller. Display stores the data view, the target chart and the new-chart flag, then sets
''' ChartType, whose setter rebuilds the options panel and, when needed, the data-layout panel.
''' Gallery clicks set ChartTypeKey before ChartType because both the setter and preset loading read
''' it. Presets come from the options control's own defaults, from resources embedded in the
''' assembly, or from files in a per-user folder, chosen by optUsePresets. CreateChart copies every
''' preview setting and the data binding onto the target and closes with OK, while Quit closes with
''' Cancel.
''' </summary>
Public Class frmChartWizard
    ''' <summary>
    ''' The data behind the preview; it is handed to each data-layout control when that control is
    ''' initialized.
    ''' </summary>
    Private m_DataView As DataView
    ''' <summary>
    ''' The chart being configured; CreateChart is the only place that writes to it, and each
    ''' options control receives it on Initialize.
    ''' </summary>
    Private m_AnalysisChart As AnalysisChart
    Private m_ChartType As Infragistics.UltraChart.Shared.Styles.ChartType
    ''' <summary>
    ''' The gallery item key of the chosen chart, which can tell apart variants that share one
    ''' ChartType, such as "ConcentricDoughnut" and a plain doughnut.
    ''' </summary>
    Private m_ChartTypeKey As String
    Private m_ShowLegend As Boolean = False
    ''' <summary>
    ''' The options control now hosted in pnlChartOptions; SetPreset initializes it again or resets
    ''' it after a preset loads.
    ''' </summary>
    Private m_ChartOption As IChartOption
    ''' <summary>
    ''' Set by Display and cleared at the end of the ChartType setter, so only the first type
    ''' assignment for a new chart forces the options to update.
    ''' </summary>
    Private m_NewChart As Boolean

    ''' <summary>
    ''' The full path of the per-user preset folder, created by the constructor if it is missing.
    ''' </summary>
    Private UserPresetLocation As String

#Region "Chart Example Propeties"
    Private Property ChartType() As Infragistics.UltraChart.Shared.Styles.ChartType
        Get
            Return m_ChartType
        End Get

        Set(ByVal value As Infragistics.UltraChart.Shared.Styles.ChartType)
            Dim UpdateOptions As Boolean = False

            If m_NewChart Or Not ChartExample.ChartType = value Then
                UpdateOptions = True
            End If

            m_ChartType = value
            ChartExample.ChartType = value
            ' Disposing a WinForms child also removes it from its parent, so the loop runs from
            ' the end to keep the indices valid; Clear then empties whatever is left.
            For i As Integer = pnlChartOptions.Controls.Count - 1 To 0 Step -1
                pnlChartOptions.Controls(i).Dispose()
            Next
            pnlChartOptions.Controls.Clear()
            ' Each branch creates a fresh options control for its chart family, initializes it
            ' against the preview and the target, and hosts it in the panel; a type with no branch
            ' leaves the panel empty.
            Select Case m_ChartType
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.StackColumnChart
                    m_ChartOption = New ChartOptions2DColumn
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.BarChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.StackBarChart
                    m_ChartOption = New ChartOptions2DBar
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.LineChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.StackLineChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.SplineChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.StackSplineChart
                    m_ChartOption = New ChartOptions2DLineAndSpline
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.AreaChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.StackAreaChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.SplineAreaChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.StackSplineAreaChart
                    m_ChartOption = New ChartOptions2DArea
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PieChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart
                    m_ChartOption = New ChartOptions2DPieAndDoughnut
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PyramidChart
                    m_ChartOption = New ChartOptions2DPyramid
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.FunnelChart
                    m_ChartOption = New ChartOptions2DFunnel
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ScatterChart
                    m_ChartOption = New ChartOptions2DScatter
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.BubbleChart
                    m_ChartOption = New ChartOptions2DBubble
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.StepLineChart
                    m_ChartOption = New ChartOptions2DStepLine
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))

                    'Beginning of 3D chart options
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.Stack3DColumnChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.CylinderColumnChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.CylinderStackColumnChart3D
                    m_ChartOption = New ChartOptions3DColumn
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.BarChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.Stack3DBarChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.CylinderBarChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.CylinderStackBarChart3D
                    m_ChartOption = New ChartOptions3DBar
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PieChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart3D
                    m_ChartOption = New ChartOptions3DPieAndDoughnut
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.LineChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.SplineChart3D
                    m_ChartOption = New ChartOptions3DLineAndSpline
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.AreaChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.SplineAreaChart3D
                    m_ChartOption = New ChartOptions3DArea
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.HeatMapChart
                    m_ChartOption = New ChartOptions3DHeatMap
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ConeChart3D
                    m_ChartOption = New ChartOptions3DCone
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PyramidChart3D
                    m_ChartOption = New ChartOptions3DPyramid
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.HeatMapChart3D
                    m_ChartOption = New ChartOptions3DHeatMap
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.FunnelChart3D
                    m_ChartOption = New ChartOptions3DFunnel
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.BubbleChart3D
                    m_ChartOption = New ChartOptions3DBubble
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PointChart3D
                    m_ChartOption = New ChartOptions3DPoint
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, UpdateOptions)
                    pnlChartOptions.Controls.Add(CType(m_ChartOption, Control))

            End Select
            ' Picks the data-layout control: pie and doughnut use ChartDataType2 except the
            ' concentric doughnut keys, funnel, pyramid and cone use ChartDataType2, and every
            ' other type uses ChartDataType1.
            Dim ChartData As IChartData
            Select Case m_ChartType
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PieChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.PieChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart3D
                    ' This depends on ChartTypeKey being set before ChartType; for example,
                    ' gallery key "3DConcentricDoughnut" with DoughnutChart3D gives
                    ' ChartDataType1, while the same type with any other key gives ChartDataType2.
                    If m_ChartTypeKey = "ConcentricDoughnut" Or m_ChartTypeKey = "3DConcentricDoughnut" Then
                        ChartData = New ChartDataType1
                    Else
                        ChartData = New ChartDataType2
                    End If
                Case Infragistics.UltraChart.Shared.Styles.ChartType.FunnelChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.FunnelChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.PyramidChart, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.PyramidChart3D, _
                     Infragistics.UltraChart.Shared.Styles.ChartType.ConeChart3D
                    ChartData = New ChartDataType2
                Case Else
                    ChartData = New ChartDataType1
            End Select

            ' The data control is replaced only when its class changes, so a switch from
            ' ColumnChart to LineChart (both ChartDataType1) keeps the hosted control and its
            ' state, and the ChartData just built goes unused.
            If pnlChartDataType.Controls.Count = 0 Then
                pnlChartDataType.Controls.Add(CType(ChartData, Control))
                ChartData.Initialize(ChartExample, dgExampleData, m_DataView)
            ElseIf Not pnlChartDataType.Controls(0).GetType Is ChartData.GetType Then
                For i As Integer = pnlChartDataType.Controls.Count - 1 To 0 Step -1
                    pnlChartDataType.Controls(i).Dispose()
                Next
                pnlChartDataType.Controls.Clear()
                pnlChartDataType.Controls.Add(CType(ChartData, Control))
                ChartData.Initialize(ChartExample, dgExampleData, m_DataView)
            End If
            ' From here on, options are re-initialized with update only when the chosen type
            ' differs from the preview's.
            m_NewChart = False
        End Set
    End Property

    Private Property ChartTypeKey() As String
        Get
            Return m_ChartTypeKey
        End Get
        Set(ByVal value As String)
            m_ChartTypeKey = value
        End Set
    End Property
#End Region

#Region "Public Functions"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

        Dim tool As Infragistics.Win.UltraWinToolbars.PopupGalleryTool = tbManager.Tools("ChartPopupGallery")
        Dim m As New ChartManager
        m.InitialiseRibbonTool(tool)

        ' The preset folder is a "ChartPresets" subfolder of the user settings directory, created
        ' here so the save dialog and the user preset list have a folder to work in.
        Dim UserPresetDir As New IO.DirectoryInfo(IO.Path.Combine(Tortenix.CoreV4.TortenixUserSettings.GetUserSettingsDirectory(), "ChartPresets"))
        If Not UserPresetDir.Exists Then UserPresetDir.Create()
        UserPresetLocation = UserPresetDir.FullName
    End Sub

    Protected Overrides Sub SetFunctionKey()
        ' Assigns the inherited m_FunctionKey for this dialog.
        m_FunctionKey = "InsightChartWizard"
    End Sub

    ''' <summary>
    ''' Callers should use this and not ShowDialog alone: the fields must be set before the
    ''' ChartType setter runs, because that setter passes m_AnalysisChart and m_DataView to the new
    ''' controls.
    ''' </summary>
    Public Function Display(ByVal DataView As DataView, ByVal AnalysisChart As AnalysisChart, ByVal NewChart As Boolean) As DialogResult
        m_DataView = DataView
        m_AnalysisChart = AnalysisChart
        m_NewChart = NewChart
        ' ChartTypeKey is not set here, so on the first open a pie or doughnut type sees no
        ' concentric key and gets ChartDataType2.
        Me.ChartType = AnalysisChart.ChartControl.ChartType
        Me.ShowDialog()
        Return Me.DialogResult
    End Function
#End Region

#Region "Ribbon functions"
    Private Sub tbManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "NextPage"
                ' Next and Previous stop at the last and first wizard tabs rather than wrapping
                ' around.
                If tcWizard.SelectedTab.Index < tcWizard.Tabs.Count - 1 Then
                    tcWizard.Tabs.Item(tcWizard.SelectedTab.Index + 1).Selected = True
                End If
            Case "PreviousPage"
                If tcWizard.SelectedTab.Index > 0 Then
                    tcWizard.Tabs.Item(tcWizard.SelectedTab.Index - 1).Selected = True
                End If
            Case "SaveLayoutAsPreset"
                Dim sfdSaveFile As New SaveFileDialog
                sfdSaveFile.Filter = "Preset Files|*.xml"
                ' The folder is checked again because it may have been deleted after the
                ' constructor ran.
                sfdSaveFile.InitialDirectory = UserPresetLocation
                Dim DirInfo As New IO.DirectoryInfo(sfdSaveFile.InitialDirectory)
                If Not DirInfo.Exists Then
                    DirInfo.Create()
                End If

                Dim DResult As DialogResult = sfdSaveFile.ShowDialog
                ' If the user cancels the dialog, nothing is saved.
                If Not DResult = DialogResult.OK Then Exit Sub

                ' Only the preview's appearance parameters are written to the chosen XML file,
                ' unlike CreateChart, which transfers all parameters.
                ChartExample.SavePreset(sfdSaveFile.FileName, "", "", Infragistics.Win.UltraWinChart.WinChartHelper.PresetType.Appearance)
            Case "CreateChart"
                CreateChart()
            Case "Quit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub
#End Region

#Region "Private functions"
    ''' <summary>
    ''' Order matters: the type is set first, then all preview parameters are copied, then the data
    ''' is bound, then three data settings are copied last so that they win over anything the preset
    ''' load or the binding set.
    ''' </summary>
    Private Sub CreateChart()

        m_AnalysisChart.ChartControl.ChartType = ChartType
        Dim stream As New System.IO.MemoryStream
        ' A memory stream round-trips the preview's full preset into the target without touching
        ' disk.
        ChartExample.SavePreset(stream, "ExampleChart", "ExampleChart", Infragistics.Win.UltraWinChart.WinChartHelper.PresetType.AllParameters)
        ' SavePreset leaves the stream at its end, so it is rewound before LoadPreset reads it.
        stream.Position = 0
        m_AnalysisChart.ChartControl.LoadPreset(stream, True)
        ' After the ChartType setter has run, the data panel holds exactly one control, the
        ' IChartData that knows how the user mapped the data.
        CType(pnlChartDataType.Controls(0), IChartData).BindChartData(m_AnalysisChart)
        m_AnalysisChart.ChartControl.Data.RowLabelsColumn = ChartExample.Data.RowLabelsColumn
        m_AnalysisChart.ChartControl.Data.UseRowLabelsColumn = ChartExample.Data.UseRowLabelsColumn
        m_AnalysisChart.ChartControl.Data.ZeroAligned = ChartExample.Data.ZeroAligned


        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cbxPreset_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPreset.SelectedIndexChanged
        SetPreset()
    End Sub

    ''' <summary>
    ''' Applies the preset source chosen in optUsePresets to the preview, then tells the options
    ''' control to reset to what the preview now shows.
    ''' </summary>
    Private Sub SetPreset()
        Try
            Select Case optUsePresets.Value
                Case 0
                    ' Option 0 uses no named preset: the options control is re-initialized with
                    ' update True and applies its own settings.
                    m_ChartOption.Initialize(ChartExample, m_AnalysisChart, ChartTypeKey, True)
                Case 1
                    ' The resource name is the form's namespace plus the item plus ".xml"; for
                    ' example, item "Office2007LineStyle13" becomes
                    ' "<namespace>.Office2007LineStyle13.xml".
                    Using resStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType.Namespace & "." & cbxPreset.SelectedItem.ToString & ".xml")

                        ChartExample.LoadPreset(resStream, True)
                    End Using
                Case 2
                    ' Option 2 loads the file by name from the user preset folder listed in
                    ' optUsePresets_ValueChanged.
                    ChartExample.LoadPreset(UserPresetLocation & "\" & cbxPreset.SelectedItem, True)
            End Select
            m_ChartOption.ResetOptions()
        Catch ex As Exception
            ' Any failure, including an empty selection in cbxPreset, is caught; a warning appears
            ' only when an options control exists, and otherwise the error is dropped without a
            ' message.
            If m_ChartOption IsNot Nothing Then MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The order is needed: the key first for the setter's data-control choice, then the type, then
    ''' the preset list for that type, then applying the selected preset.
    ''' </summary>
    Private Sub tbManager_GalleryToolItemClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.GalleryToolItemEventArgs) Handles tbManager.GalleryToolItemClick
        Select Case e.GalleryTool.Key
            Case "ChartPopupGallery"
                Dim manager As New ChartManager
                ChartTypeKey = e.Item.Key
                ' The gallery key is mapped through ChartManager.SupportedCharts to the
                ' Infragistics chart type.
                ChartType = manager.SupportedCharts(e.Item.Key).ChartType
                LoadPresets()
                SetPreset()
        End Select
    End Sub

    Private Sub optUsePresets_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUsePresets.ValueChanged
        ' 0 hides the style picker, 1 lists the built-in styles for the current type, and 2 lists
        ' the files in the user preset folder.
        Select Case optUsePresets.Value
            Case 0
                lblStyle.Visible = False
                cbxPreset.Visible = False
                SetPreset()
            Case 1
                ' LoadPresets selects the first item, which can raise SelectedIndexChanged and
                ' apply it once before the explicit SetPreset call below.
                LoadPresets()
                lblStyle.Visible = True
                cbxPreset.Visible = True
                SetPreset()
            Case 2
                lblStyle.Visible = True
                cbxPreset.Visible = True
                cbxPreset.Items.Clear()
                Dim UserPresetDir As New IO.DirectoryInfo(UserPresetLocation)
                If UserPresetDir.Exists Then
                    ' GetFiles is called with no pattern, so every file in the folder is listed by
                    ' name, whatever its extension.
                    For Each userPreset As IO.FileInfo In UserPresetDir.GetFiles
                        cbxPreset.Items.Add(userPreset.Name)
                    Next
                    ' An empty folder leaves the picker empty and the preview as it was.
                    If cbxPreset.Items.Count = 0 Then
                        'Do Nothing
                    Else
                        cbxPreset.SelectedItem = cbxPreset.Items(0)
                        SetPreset()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the built-in style list for the current ChartType, only while option 1 is selected,
    ''' and selects its first entry.
    ''' </summary>
    Private Sub LoadPresets()
        '1=preset
        If optUsePresets.Value = 1 Then
            cbxPreset.Items.Clear()
            Select Case ChartType
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart, Infragistics.UltraChart.Shared.Styles.ChartType.BarChart, Infragistics.UltraChart.Shared.Styles.ChartType.BarChart3D, Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart3D
                    ' Plain column and bar types list styles 1 to 54 (54 entries), while every
                    ' other branch lists 13 to 54 (42 entries), so Items(0) below always exists.
                    For i As Integer = 1 To 54
                        cbxPreset.Items.Add("Office2007BarColumnStyle" & i.ToString())
                    Next
                Case Infragistics.UltraChart.Shared.Styles.ChartType.LineChart, Infragistics.UltraChart.Shared.Styles.ChartType.LineChart3D
                    ' For example, LineChart gives "Office2007LineStyle13" through
                    ' "Office2007LineStyle54", each resolved as an embedded resource by SetPreset.
                    For i As Integer = 13 To 54
                        cbxPreset.Items.Add("Office2007LineStyle" & i.ToString())
                    Next
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PieChart, Infragistics.UltraChart.Shared.Styles.ChartType.PointChart3D
                    For i As Integer = 13 To 54
                        cbxPreset.Items.Add("Office2007PieStyle" & i.ToString())
                    Next
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ScatterChart, Infragistics.UltraChart.Shared.Styles.ChartType.RadarChart
                    For i As Integer = 13 To 54
                        cbxPreset.Items.Add("Office2007ScatterStyle" & i.ToString())
                    Next
                Case Infragistics.UltraChart.Shared.Styles.ChartType.StackBarChart, Infragistics.UltraChart.Shared.Styles.ChartType.StackColumnChart, _
                    Infragistics.UltraChart.Shared.Styles.ChartType.Stack3DColumnChart, Infragistics.UltraChart.Shared.Styles.ChartType.Stack3DBarChart
                    For i As Integer = 13 To 54
                        cbxPreset.Items.Add("Office2007StackedBarColumnStyle" & i.ToString())
                    Next
                Case Else
                    ' Types without their own branch fall back to the bar and column styles, from
                    ' 13 upward.
                    For i As Integer = 13 To 54
                        cbxPreset.Items.Add("Office2007BarColumnStyle" & i.ToString())
                    Next
            End Select
            cbxPreset.SelectedItem = cbxPreset.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' The Create Chart button follows the same path as the ribbon's CreateChart tool.
    ''' </summary>
    Private Sub btnCreateChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateChart.Click
        CreateChart()
    End Sub
#End Region

End Class
