<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProvisionType
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents lblProvisionTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProvisionTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblProvisionPeriods", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriod")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionPeriodDsc")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProvisionType")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodYear")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodNo")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromDate")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakFromDate")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakToDate")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ToDate")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DefaultSessions")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DefaultMaxSessions")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OpenReporting")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisions")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblProvisionType")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim ValueList4 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(22428124)
        Dim ValueList17 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(22601176)
        Dim ValueList22 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(8265495)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Billing Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbProvisionPeriods")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Academic Year")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTerm")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add3Terms")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add6Terms")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add12Terms")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowHalfTerms")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTerm")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTerm")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTerm")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add3Terms")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Academic Year")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuProvisionType")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddTerm")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add3Terms")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowHalfTerms")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveTerm")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowHalfTerms")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add6Terms")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add12Terms")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type a name for this Provision Type", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Provision Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "No of Sessions", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "No of Sessions", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Frequency", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Frequency", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Duration", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Duration", Infragistics.Win.DefaultableBoolean.[Default])
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgProvisionPeriods = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.tblProvisionPeriodBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cbxAcademicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbProvisionType = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixNonWorkingTime = New Tortenix.Dashboard.TortenixNonWorkingTime()
        Me.lblProvisionTypeDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProvisionTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.optPeriodType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblProvisionDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDefaultSessions = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cbxFrequency = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlAdhocOptions = New System.Windows.Forms.Panel()
        Me.txtDefaultDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl1_Fill_Panel.SuspendLayout()
        CType(Me.dgProvisionPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblProvisionPeriodBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txtProvisionTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        CType(Me.optPeriodType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdhocOptions.SuspendLayout()
        CType(Me.txtDefaultDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtDefaultDuration)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlAdhocOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcMain)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optPeriodType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtProvisionTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(865, 374)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraTabPageControl1_Fill_Panel)
        Me.UltraTabPageControl1.Controls.Add(Me._UltraTabPageControl1_Toolbars_Dock_Area_Left)
        Me.UltraTabPageControl1.Controls.Add(Me._UltraTabPageControl1_Toolbars_Dock_Area_Right)
        Me.UltraTabPageControl1.Controls.Add(Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom)
        Me.UltraTabPageControl1.Controls.Add(Me._UltraTabPageControl1_Toolbars_Dock_Area_Top)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(838, 210)
        '
        'UltraTabPageControl1_Fill_Panel
        '
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me.dgProvisionPeriods)
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me.cbxAcademicYear)
        Me.UltraTabPageControl1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl1_Fill_Panel.Location = New System.Drawing.Point(0, 27)
        Me.UltraTabPageControl1_Fill_Panel.Name = "UltraTabPageControl1_Fill_Panel"
        Me.UltraTabPageControl1_Fill_Panel.Size = New System.Drawing.Size(838, 183)
        Me.InboxControlStyler1.SetStyleSettings(Me.UltraTabPageControl1_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.UltraTabPageControl1_Fill_Panel.TabIndex = 0
        '
        'dgProvisionPeriods
        '
        Me.dgProvisionPeriods.DataMember = "tblProvisionPeriods"
        Me.dgProvisionPeriods.DataSource = Me.tblProvisionPeriodBindingSource
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Period Description"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn8.Header.VisiblePosition = 2
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 3
        UltraGridColumn9.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 4
        UltraGridColumn11.Hidden = True
        UltraGridColumn14.Header.Caption = "From Date"
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn13.Header.Caption = "Break From Date"
        UltraGridColumn13.Header.VisiblePosition = 6
        UltraGridColumn19.Header.Caption = "Break To Date"
        UltraGridColumn19.Header.VisiblePosition = 7
        UltraGridColumn15.Header.Caption = "To Date"
        UltraGridColumn15.Header.VisiblePosition = 8
        UltraGridColumn20.Header.Caption = "No. of Sessions"
        UltraGridColumn20.Header.VisiblePosition = 9
        UltraGridColumn20.Width = 122
        UltraGridColumn21.Header.Caption = "Max No. of Sessions"
        UltraGridColumn21.Header.VisiblePosition = 10
        UltraGridColumn23.Header.Caption = "Open Reporting"
        UltraGridColumn23.Header.VisiblePosition = 11
        UltraGridColumn35.Header.VisiblePosition = 14
        UltraGridColumn10.Header.VisiblePosition = 13
        UltraGridColumn10.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 12
        UltraGridColumn16.Hidden = True
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn8, UltraGridColumn9, UltraGridColumn11, UltraGridColumn14, UltraGridColumn13, UltraGridColumn19, UltraGridColumn15, UltraGridColumn20, UltraGridColumn21, UltraGridColumn23, UltraGridColumn35, UltraGridColumn10, UltraGridColumn16})
        Me.dgProvisionPeriods.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgProvisionPeriods.DisplayLayout.MaxBandDepth = 1
        Me.dgProvisionPeriods.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        ValueList4.Key = "PeriodYears"
        ValueList17.Key = "ProvisionPeriods"
        Me.dgProvisionPeriods.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList4, ValueList17})
        Me.dgProvisionPeriods.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgProvisionPeriods.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgProvisionPeriods.Location = New System.Drawing.Point(0, 0)
        Me.dgProvisionPeriods.Name = "dgProvisionPeriods"
        Me.dgProvisionPeriods.Size = New System.Drawing.Size(838, 183)
        Me.dgProvisionPeriods.TabIndex = 0
        Me.dgProvisionPeriods.TabStop = False
        '
        'tblProvisionPeriodBindingSource
        '
        Me.tblProvisionPeriodBindingSource.DataSource = GetType(Tortenix.DataObject.Models.tblProvisionType)
        '
        'cbxAcademicYear
        '
        ValueList22.Key = "PeriodYears"
        ValueListItem1.DataValue = CType(2007, Short)
        ValueListItem2.DataValue = CType(2008, Short)
        ValueListItem3.DataValue = CType(2009, Short)
        ValueListItem4.DataValue = CType(2010, Short)
        ValueListItem5.DataValue = CType(2011, Short)
        ValueListItem6.DataValue = CType(2012, Short)
        ValueListItem7.DataValue = CType(2013, Short)
        ValueList22.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.cbxAcademicYear.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList22})
        Me.cbxAcademicYear.Location = New System.Drawing.Point(288, -50)
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(77, 22)
        Me.cbxAcademicYear.TabIndex = 5
        UltraToolTipInfo5.ToolTipTextFormatted = "Select a Billing Year <br/>to display."
        UltraToolTipInfo5.ToolTipTitle = "Billing Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcademicYear, UltraToolTipInfo5)
        Me.cbxAcademicYear.Visible = False
        '
        '_UltraTabPageControl1_Toolbars_Dock_Area_Left
        '
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.Name = "_UltraTabPageControl1_Toolbars_Dock_Area_Left"
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 183)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbProvisionType
        '
        'tbProvisionType
        '
        Me.tbProvisionType.DesignerFlags = 1
        Me.tbProvisionType.DockWithinContainer = Me.UltraTabPageControl1
        Me.tbProvisionType.ShowFullMenusDelay = 500
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        ControlContainerTool1.ControlName = "cbxAcademicYear"
        ControlContainerTool1.InstanceProps.Width = 77
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool15.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool19.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool21.InstanceProps.IsFirstInGroup = True
        ButtonTool21.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1, ButtonTool11, ButtonTool13, ButtonTool15, ButtonTool17, ButtonTool19, ButtonTool21})
        UltraToolbar2.Text = "tbProvisionPeriods"
        Me.tbProvisionType.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar2})
        Appearance29.Image = My.Resources.Resources.AddSingleTerm32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance29
        Appearance30.Image = My.Resources.Resources.AddSingleTerm16
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
        ButtonTool1.SharedPropsInternal.Caption = "Add Single Term"
        Appearance45.Image = My.Resources.Resources.RemoveTerm32
        ButtonTool31.SharedPropsInternal.AppearancesLarge.Appearance = Appearance45
        Appearance46.Image = My.Resources.Resources.RemoveTerm16
        ButtonTool31.SharedPropsInternal.AppearancesSmall.Appearance = Appearance46
        ButtonTool31.SharedPropsInternal.Caption = "Remove Term"
        Appearance31.Image = My.Resources.Resources.Add3Terms32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        Appearance32.Image = My.Resources.Resources.Add3Terms16
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        ButtonTool6.SharedPropsInternal.Caption = "Create Three Standard AcademicTerms"
        ControlContainerTool2.ControlName = "cbxAcademicYear"
        ControlContainerTool2.SharedPropsInternal.Width = 77
        PopupMenuTool2.SharedPropsInternal.Caption = "PopupMenuProvisionType"
        ButtonTool27.InstanceProps.IsFirstInGroup = True
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27})
        Appearance33.Image = My.Resources.Resources.Schedule32
        ButtonTool28.SharedPropsInternal.AppearancesLarge.Appearance = Appearance33
        Appearance34.Image = My.Resources.Resources.Schedule16
        ButtonTool28.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        ButtonTool28.SharedPropsInternal.Caption = "Use Half Terms"
        Appearance35.Image = My.Resources.Resources.Add6Terms32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance35
        Appearance36.Image = My.Resources.Resources.Add6Terms16
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        ButtonTool5.SharedPropsInternal.Caption = "Create 6 Terms"
        Appearance37.Image = My.Resources.Resources.Add12Terms32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance37
        Appearance38.Image = My.Resources.Resources.Add12Terms16
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
        ButtonTool7.SharedPropsInternal.Caption = "Create 12 Terms"
        Me.tbProvisionType.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool31, ButtonTool6, ControlContainerTool2, PopupMenuTool2, ButtonTool28, ButtonTool5, ButtonTool7})
        '
        '_UltraTabPageControl1_Toolbars_Dock_Area_Right
        '
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(838, 27)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.Name = "_UltraTabPageControl1_Toolbars_Dock_Area_Right"
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 183)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbProvisionType
        '
        '_UltraTabPageControl1_Toolbars_Dock_Area_Bottom
        '
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 210)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.Name = "_UltraTabPageControl1_Toolbars_Dock_Area_Bottom"
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(838, 0)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbProvisionType
        '
        '_UltraTabPageControl1_Toolbars_Dock_Area_Top
        '
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.Name = "_UltraTabPageControl1_Toolbars_Dock_Area_Top"
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(838, 27)
        Me._UltraTabPageControl1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbProvisionType
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixNonWorkingTime)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(838, 210)
        '
        'TortenixNonWorkingTime
        '
        Me.TortenixNonWorkingTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixNonWorkingTime.Location = New System.Drawing.Point(0, 0)
        Me.TortenixNonWorkingTime.Name = "TortenixNonWorkingTime"
        Me.TortenixNonWorkingTime.Size = New System.Drawing.Size(838, 210)
        Me.TortenixNonWorkingTime.TabIndex = 0
        '
        'lblProvisionTypeDsc
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblProvisionTypeDsc.Appearance = Appearance8
        Me.lblProvisionTypeDsc.Location = New System.Drawing.Point(12, 14)
        Me.lblProvisionTypeDsc.Name = "lblProvisionTypeDsc"
        Me.lblProvisionTypeDsc.Size = New System.Drawing.Size(100, 17)
        Me.lblProvisionTypeDsc.TabIndex = 0
        Me.lblProvisionTypeDsc.Text = "Provision Type:"
        UltraToolTipInfo6.ToolTipText = "Type a name for this Provision Type"
        UltraToolTipInfo6.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblProvisionTypeDsc, UltraToolTipInfo6)
        '
        'txtProvisionTypeDsc
        '
        PadlockExtender1.SetEnablePadlock(Me.txtProvisionTypeDsc, Tortenix.CoreV4.EnableType.Always)
        Me.txtProvisionTypeDsc.Location = New System.Drawing.Point(118, 10)
        Me.txtProvisionTypeDsc.MaxLength = 30
        Me.txtProvisionTypeDsc.Name = "txtProvisionTypeDsc"
        PadlockExtender1.SetPadlockMargin(Me.txtProvisionTypeDsc, 2)
        Me.txtProvisionTypeDsc.Size = New System.Drawing.Size(200, 21)
        Me.txtProvisionTypeDsc.TabIndex = 5
        UltraToolTipInfo2.ToolTipTextFormatted = "Type a name for this Provision Type"
        UltraToolTipInfo2.ToolTipTitle = "Provision Type Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtProvisionTypeDsc, UltraToolTipInfo2)
        '
        'tcMain
        '
        Me.tcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl2)
        Me.tcMain.Location = New System.Drawing.Point(13, 132)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(842, 236)
        Me.tcMain.TabIndex = 0
        UltraTab2.Key = "tabPeriods"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Periods"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Availability"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1})
        Me.tcMain.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(838, 210)
        '
        'optPeriodType
        '
        Me.optPeriodType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPeriodType.CheckedIndex = 0
        ValueListItem11.DataValue = "T"
        ValueListItem11.DisplayText = "Term Based"
        ValueListItem12.DataValue = "A"
        ValueListItem12.DisplayText = "Annual"
        ValueListItem13.DataValue = "U"
        ValueListItem13.DisplayText = "Adhoc "
        Me.optPeriodType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12, ValueListItem13})
        Me.optPeriodType.ItemSpacingVertical = 10
        Me.optPeriodType.Location = New System.Drawing.Point(380, 6)
        Me.optPeriodType.Name = "optPeriodType"
        Me.optPeriodType.Size = New System.Drawing.Size(98, 74)
        Me.optPeriodType.TabIndex = 0
        Me.optPeriodType.TabStop = False
        Me.optPeriodType.Text = "Term Based"
        UltraToolTipInfo3.ToolTipTextFormatted = "Select&edsp;&edsp;the Provision Type<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPeriodType, UltraToolTipInfo3)
        '
        'lblProvisionDsc
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.lblProvisionDsc.Appearance = Appearance2
        Me.lblProvisionDsc.Location = New System.Drawing.Point(484, 5)
        Me.lblProvisionDsc.Name = "lblProvisionDsc"
        Me.lblProvisionDsc.Size = New System.Drawing.Size(371, 74)
        Me.lblProvisionDsc.TabIndex = 0
        Me.lblProvisionDsc.Text = "Provision Type:"
        '
        'UltraLabel1
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance9
        Me.UltraLabel1.Location = New System.Drawing.Point(17, 8)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(131, 17)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Default No Of Sessions:"
        UltraToolTipInfo14.ToolTipTextFormatted = "Type the default number of <br/>sessions in the provision"
        UltraToolTipInfo14.ToolTipTitle = "No of Sessions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo14)
        '
        'txtDefaultSessions
        '
        Me.txtDefaultSessions.Location = New System.Drawing.Point(154, 4)
        Me.txtDefaultSessions.MaskInput = "nnn"
        Me.txtDefaultSessions.Name = "txtDefaultSessions"
        Me.txtDefaultSessions.Size = New System.Drawing.Size(35, 21)
        Me.txtDefaultSessions.TabIndex = 20
        UltraToolTipInfo15.ToolTipTextFormatted = "Type the default number of <br/>sessions in the provision"
        UltraToolTipInfo15.ToolTipTitle = "No of Sessions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDefaultSessions, UltraToolTipInfo15)
        '
        'cbxFrequency
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFrequency.DisplayLayout.Appearance = Appearance16
        Me.cbxFrequency.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFrequency.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.[Vertical]
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFrequency.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFrequency.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cbxFrequency.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFrequency.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.cbxFrequency.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFrequency.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFrequency.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFrequency.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.cbxFrequency.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFrequency.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFrequency.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFrequency.DisplayLayout.Override.CellAppearance = Appearance23
        Me.cbxFrequency.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxFrequency.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFrequency.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.cbxFrequency.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.cbxFrequency.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxFrequency.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.cbxFrequency.DisplayLayout.Override.RowAppearance = Appearance26
        Me.cbxFrequency.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFrequency.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.cbxFrequency.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFrequency.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFrequency.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFrequency.LimitToList = True
        Me.cbxFrequency.Location = New System.Drawing.Point(311, 3)
        Me.cbxFrequency.Name = "cbxFrequency"
        Me.cbxFrequency.Size = New System.Drawing.Size(100, 22)
        Me.cbxFrequency.TabIndex = 25
        UltraToolTipInfo1.ToolTipTextFormatted = "Type the default frequency of <br/>sessions in this provision type"
        UltraToolTipInfo1.ToolTipTitle = "Frequency"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFrequency, UltraToolTipInfo1)
        '
        'UltraLabel2
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance7
        Me.UltraLabel2.Location = New System.Drawing.Point(197, 8)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(108, 17)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Default Frequency:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Type the default frequency of <br/>sessions in this provision type"
        UltraToolTipInfo16.ToolTipTitle = "Frequency"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo16)
        '
        'pnlAdhocOptions
        '
        Me.pnlAdhocOptions.Controls.Add(Me.txtDefaultSessions)
        Me.pnlAdhocOptions.Controls.Add(Me.UltraLabel2)
        Me.pnlAdhocOptions.Controls.Add(Me.UltraLabel1)
        Me.pnlAdhocOptions.Controls.Add(Me.cbxFrequency)
        Me.pnlAdhocOptions.Location = New System.Drawing.Point(198, 85)
        Me.pnlAdhocOptions.Name = "pnlAdhocOptions"
        Me.pnlAdhocOptions.Size = New System.Drawing.Size(426, 30)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlAdhocOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlAdhocOptions.TabIndex = 15
        Me.pnlAdhocOptions.Visible = False
        '
        'txtDefaultDuration
        '
        Me.txtDefaultDuration.Location = New System.Drawing.Point(157, 89)
        Me.txtDefaultDuration.MaskInput = "nnnn"
        Me.txtDefaultDuration.Name = "txtDefaultDuration"
        Me.txtDefaultDuration.Size = New System.Drawing.Size(35, 21)
        Me.txtDefaultDuration.TabIndex = 10
        UltraToolTipInfo13.ToolTipTextFormatted = "Type In the default <br/>duration of a session"
        UltraToolTipInfo13.ToolTipTitle = "Duration"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDefaultDuration, UltraToolTipInfo13)
        '
        'UltraLabel3
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.Location = New System.Drawing.Point(20, 93)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(131, 17)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Default Duration (mins):"
        UltraToolTipInfo4.ToolTipTextFormatted = "Type in the default <br/>duration of a session"
        UltraToolTipInfo4.ToolTipTitle = "Duration"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo4)
        '
        'frmProvisionType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(865, 563)
        Me.Name = "frmProvisionType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Provision Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel.PerformLayout()
        CType(Me.dgProvisionPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblProvisionPeriodBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.txtProvisionTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        CType(Me.optPeriodType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultSessions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdhocOptions.ResumeLayout(False)
        Me.pnlAdhocOptions.PerformLayout()
        CType(Me.txtDefaultDuration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents dgProvisionPeriods As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents _UltraTabPageControl1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbProvisionType As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _UltraTabPageControl1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UltraTabPageControl1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UltraTabPageControl1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents cbxAcademicYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optPeriodType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixNonWorkingTime As Tortenix.Dashboard.TortenixNonWorkingTime
    Friend WithEvents lblProvisionDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxFrequency As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtDefaultSessions As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlAdhocOptions As System.Windows.Forms.Panel
    Friend WithEvents txtDefaultDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tblProvisionPeriodBindingSource As BindingSource
End Class
