Partial Class frmTeacher
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Back Pay", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Standard Pay", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Sick Pay", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Back Pay", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Standard Pay", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Date of Birth", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the teacher's pay reference number", Infragistics.Win.ToolTipImage.[Default], "Pay Reference", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Date Finished", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherPayScale", -1)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EffectiveDate", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScalePoint")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherPayscale")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayScale")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbPayScale")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("PayScale Effective Date")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPayScale")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayScale")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPayScale")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayScale")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuPayScales")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddPayScale")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayScale")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("PayScale Effective Date")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherQualification", -1)
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherQualification")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QualificationDsc", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("These are the teachers qualifications", Infragistics.Win.ToolTipImage.[Default], "Qualifications", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbQualification")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddQualification")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveQualification")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddQualification")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveQualification")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblTeacherActivity", -1)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Activity")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SequenceNo")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FromAssessment")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ToAssessment")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherActivity")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblActivity")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessmentByFromAssessment")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblAssessmentByToAssessment")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacher")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityType", 0)
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBackPayCode, Tortenix.CoreV4.EnableType.ControlEnable)
        Me.txtBackPayCode.Location = New System.Drawing.Point(76, 44)
        Me.txtBackPayCode.MaxLength = 10
        Me.txtBackPayCode.Name = "txtBackPayCode"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBackPayCode, 2)
        Me.txtBackPayCode.Size = New System.Drawing.Size(100, 21)
        Me.txtBackPayCode.TabIndex = 2
        UltraToolTipInfo14.ToolTipTextFormatted = "Pay that has been entered<br/>manually as a claim item.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Back Pay"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBackPayCode, UltraToolTipInfo14)
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPayCode, Tortenix.CoreV4.EnableType.ControlEnable)
        Me.txtPayCode.Location = New System.Drawing.Point(76, 19)
        Me.txtPayCode.MaxLength = 10
        Me.txtPayCode.Name = "txtPayCode"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPayCode, 2)
        Me.txtPayCode.Size = New System.Drawing.Size(100, 21)
        Me.txtPayCode.TabIndex = 1
        UltraToolTipInfo15.ToolTipTextFormatted = "Pay that is generated from<br/>timetabled activities."
        UltraToolTipInfo15.ToolTipTitle = "Standard Pay"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayCode, UltraToolTipInfo15)
        Appearance17.TextHAlignAsString = "Right"
        Me.lblSickPayCode.Appearance = Appearance17
        Me.lblSickPayCode.Location = New System.Drawing.Point(9, 75)
        Me.lblSickPayCode.Name = "lblSickPayCode"
        Me.lblSickPayCode.Size = New System.Drawing.Size(59, 23)
        Me.lblSickPayCode.TabIndex = 5
        Me.lblSickPayCode.Text = "Sick Pay:"
        UltraToolTipInfo16.ToolTipTextFormatted = "Pay for items that have...<br/>a) been recorded in the diary<br/>as undelivered d" &
    "ue to teacher<br/>sickness... or...<br/>b) been entered manually as<br/>sick pay.<br/>"
        UltraToolTipInfo16.ToolTipTitle = "Sick Pay"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblSickPayCode, UltraToolTipInfo16)
        Appearance18.TextHAlignAsString = "Right"
        Me.lblBackPayCode.Appearance = Appearance18
        Me.lblBackPayCode.Location = New System.Drawing.Point(6, 48)
        Me.lblBackPayCode.Name = "lblBackPayCode"
        Me.lblBackPayCode.Size = New System.Drawing.Size(62, 23)
        Me.lblBackPayCode.TabIndex = 6
        Me.lblBackPayCode.Text = "Back Pay:"
        UltraToolTipInfo17.ToolTipTextFormatted = "Pay that has been entered<br/>manually as a claim item.<br/>"
        UltraToolTipInfo17.ToolTipTitle = "Back Pay"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBackPayCode, UltraToolTipInfo17)
        Appearance19.TextHAlignAsString = "Right"
        Me.lblPayCode.Appearance = Appearance19
        Me.lblPayCode.Location = New System.Drawing.Point(6, 23)
        Me.lblPayCode.Name = "lblPayCode"
        Me.lblPayCode.Size = New System.Drawing.Size(62, 23)
        Me.lblPayCode.TabIndex = 7
        Me.lblPayCode.Text = "Std Pay:"
        UltraToolTipInfo18.ToolTipTextFormatted = "Pay that is generated from<br/>timetabled activities."
        UltraToolTipInfo18.ToolTipTitle = "Standard Pay"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPayCode, UltraToolTipInfo18)
        Appearance20.TextHAlignAsString = "Right"
        Me.lblDOB.Appearance = Appearance20
        Me.lblDOB.Location = New System.Drawing.Point(646, 13)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(70, 23)
        Me.lblDOB.TabIndex = 24
        Me.lblDOB.Text = "Date of Birth:"
        UltraToolTipInfo19.ToolTipTextFormatted = "Tick the box and enter a<br/>date to record the teacher's<br/>date of birth.<br/>"
        UltraToolTipInfo19.ToolTipTitle = "Date of Birth"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDOB, UltraToolTipInfo19)
        Appearance21.TextHAlignAsString = "Right"
        Me.lblPayReference.Appearance = Appearance21
        Me.lblPayReference.Location = New System.Drawing.Point(9, 43)
        Me.lblPayReference.Name = "lblPayReference"
        Me.lblPayReference.Size = New System.Drawing.Size(82, 23)
        Me.lblPayReference.TabIndex = 26
        Me.lblPayReference.Text = "Pay Reference:"
        UltraToolTipInfo20.ToolTipText = "Type the teacher's pay reference number"
        UltraToolTipInfo20.ToolTipTitle = "Pay Reference"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPayReference, UltraToolTipInfo20)
        Me.lblDateFinished.Location = New System.Drawing.Point(238, 15)
        Me.lblDateFinished.Name = "lblDateFinished"
        Me.lblDateFinished.Size = New System.Drawing.Size(81, 17)
        Me.lblDateFinished.TabIndex = 25
        Me.lblDateFinished.Text = "Date Finished:"
        UltraToolTipInfo21.ToolTipTextFormatted = "Tick the box and enter the<br/>date on which this teacher<br/>stopped (or will sto" &
    "p) working<br/>for you.<br/>"
        UltraToolTipInfo21.ToolTipTitle = "Date Finished"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDateFinished, UltraToolTipInfo21)
        Me.tabPayScales.Controls.Add(Me.cbxPayScale)
        Me.tabPayScales.Controls.Add(Me.dgPayScales)
        Me.tabPayScales.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Left)
        Me.tabPayScales.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Right)
        Me.tabPayScales.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Bottom)
        Me.tabPayScales.Controls.Add(Me._tabPayScales_Toolbars_Dock_Area_Top)
        Me.tabPayScales.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPayScales.Name = "tabPayScales"
        Me.tabPayScales.Size = New System.Drawing.Size(947, 429)
        '
        'dgPayScales
        '
        Me.dgPayScales.DataSource = Me.bsTeacherPayScale
        UltraGridColumn13.Header.VisiblePosition = 0
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.EditorComponent = Me.cbxPayScale
        UltraGridColumn14.Header.Caption = "Pay Scale"
        UltraGridColumn14.Header.VisiblePosition = 1
        UltraGridColumn15.Header.Caption = "Effective Date"
        UltraGridColumn15.Header.VisiblePosition = 2
        UltraGridColumn16.Header.Caption = "Pay Scale Point"
        UltraGridColumn16.Header.VisiblePosition = 3
        UltraGridColumn17.Header.VisiblePosition = 4
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.VisiblePosition = 6
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 5
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.VisiblePosition = 7
        UltraGridColumn20.Hidden = True
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20})
        Me.dgPayScales.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.dgPayScales.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgPayScales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPayScales.Location = New System.Drawing.Point(0, 27)
        Me.dgPayScales.Name = "dgPayScales"
        Me.dgPayScales.Size = New System.Drawing.Size(947, 402)
        Me.dgPayScales.TabIndex = 2
        '
        'bsTeacherPayScale
        '
        Me.bsTeacherPayScale.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherPayScale)
        '
        '_tabPayScales_Toolbars_Dock_Area_Left
        '
        Me._tabPayScales_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._tabPayScales_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._tabPayScales_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._tabPayScales_Toolbars_Dock_Area_Left.Name = "_tabPayScales_Toolbars_Dock_Area_Left"
        Me._tabPayScales_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 402)
        Me._tabPayScales_Toolbars_Dock_Area_Left.ToolbarsManager = Me.PayScales
        '
        'PayScales
        '
        Me.PayScales.DesignerFlags = 1
        Me.PayScales.DockWithinContainer = Me.tabPayScales
        Me.PayScales.ImageListSmall = Me.ImageList1
        Me.PayScales.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ControlContainerTool1.ControlName = "dtpPayScaleEffectiveDate"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1, ButtonTool1, ButtonTool2})
        UltraToolbar1.Text = "tbPayScale"
        Me.PayScales.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance22.Image = Global.Tortenix.Dashboard.My.Resources.Resources.New32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        ButtonTool3.SharedPropsInternal.Caption = "Add New Pay Scale"
        ButtonTool3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.DefaultForToolType
        Appearance23.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete16
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool4.SharedPropsInternal.Caption = "Remove Pay Scale"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuPayScales"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        ControlContainerTool2.ControlName = "dtpPayScaleEffectiveDate"
        Appearance25.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance25.ImageVAlign = Infragistics.Win.VAlign.Bottom
        ControlContainerTool2.SharedPropsInternal.AppearancesLarge.AppearanceOnRibbonGroup = Appearance25
        Appearance26.TextVAlignAsString = "Top"
        ControlContainerTool2.SharedPropsInternal.AppearancesSmall.AppearanceOnRibbonGroup = Appearance26
        ControlContainerTool2.SharedPropsInternal.Caption = "Pay Scale Effective Date"
        ControlContainerTool2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.DefaultForToolType
        Me.PayScales.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, PopupMenuTool1, ControlContainerTool2})
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        '_tabPayScales_Toolbars_Dock_Area_Right
        '
        Me._tabPayScales_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._tabPayScales_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._tabPayScales_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(947, 27)
        Me._tabPayScales_Toolbars_Dock_Area_Right.Name = "_tabPayScales_Toolbars_Dock_Area_Right"
        Me._tabPayScales_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 402)
        Me._tabPayScales_Toolbars_Dock_Area_Right.ToolbarsManager = Me.PayScales
        '
        '_tabPayScales_Toolbars_Dock_Area_Bottom
        '
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 429)
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.Name = "_tabPayScales_Toolbars_Dock_Area_Bottom"
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(947, 0)
        Me._tabPayScales_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.PayScales
        '
        '_tabPayScales_Toolbars_Dock_Area_Top
        '
        Me._tabPayScales_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._tabPayScales_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._tabPayScales_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._tabPayScales_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._tabPayScales_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._tabPayScales_Toolbars_Dock_Area_Top.Name = "_tabPayScales_Toolbars_Dock_Area_Top"
        Me._tabPayScales_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(947, 27)
        Me._tabPayScales_Toolbars_Dock_Area_Top.ToolbarsManager = Me.PayScales
        '
        'QualificationsTab
        '
        Me.QualificationsTab.Controls.Add(Me.QualificationsTab_Fill_Panel)
        Me.QualificationsTab.Controls.Add(Me._QualificationsTab_Toolbars_Dock_Area_Left)
        Me.QualificationsTab.Controls.Add(Me._QualificationsTab_Toolbars_Dock_Area_Right)
        Me.QualificationsTab.Controls.Add(Me._QualificationsTab_Toolbars_Dock_Area_Bottom)
        Me.QualificationsTab.Controls.Add(Me._QualificationsTab_Toolbars_Dock_Area_Top)
        Me.QualificationsTab.Location = New System.Drawing.Point(-10000, -10000)
        Me.QualificationsTab.Name = "QualificationsTab"
        Me.QualificationsTab.Size = New System.Drawing.Size(947, 429)
        '
        'QualificationsTab_Fill_Panel
        '
        Me.QualificationsTab_Fill_Panel.Controls.Add(Me.dgQualification)
        Me.QualificationsTab_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.QualificationsTab_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QualificationsTab_Fill_Panel.Location = New System.Drawing.Point(0, 27)
        Me.QualificationsTab_Fill_Panel.Name = "QualificationsTab_Fill_Panel"
        Me.QualificationsTab_Fill_Panel.Size = New System.Drawing.Size(947, 402)
        Me.InboxControlStyler1.SetStyleSettings(Me.QualificationsTab_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.QualificationsTab_Fill_Panel.TabIndex = 0
        '
        'dgQualification
        '
        Me.dgQualification.DataSource = Me.bsTeacherQualification
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgQualification.DisplayLayout.Appearance = Appearance27
        UltraGridColumn21.Header.VisiblePosition = 0
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 1
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.Caption = "Qualification"
        UltraGridColumn23.Header.VisiblePosition = 2
        UltraGridColumn23.MaxLength = 100
        UltraGridColumn23.Width = 586
        UltraGridColumn24.Header.VisiblePosition = 3
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 4
        UltraGridColumn25.Hidden = True
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25})
        Me.dgQualification.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgQualification.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgQualification.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.dgQualification.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgQualification.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.dgQualification.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgQualification.DisplayLayout.GroupByBox.Hidden = True
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgQualification.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.dgQualification.DisplayLayout.MaxColScrollRegions = 1
        Me.dgQualification.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgQualification.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgQualification.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.dgQualification.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgQualification.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.dgQualification.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgQualification.DisplayLayout.Override.CellAppearance = Appearance34
        Me.dgQualification.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgQualification.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.dgQualification.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.dgQualification.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.dgQualification.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgQualification.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.dgQualification.DisplayLayout.Override.RowAppearance = Appearance37
        Me.dgQualification.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgQualification.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.dgQualification.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgQualification.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgQualification.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgQualification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgQualification.Location = New System.Drawing.Point(0, 0)
        Me.dgQualification.Name = "dgQualification"
        Me.dgQualification.Size = New System.Drawing.Size(947, 402)
        Me.dgQualification.TabIndex = 0
        Me.dgQualification.Text = "UltraGrid1"
        UltraToolTipInfo22.ToolTipText = "These are the teachers qualifications"
        UltraToolTipInfo22.ToolTipTitle = "Qualifications"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgQualification, UltraToolTipInfo22)
        '
        'bsTeacherQualification
        '
        Me.bsTeacherQualification.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherQualification)
        '
        '_QualificationsTab_Toolbars_Dock_Area_Left
        '
        Me._QualificationsTab_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._QualificationsTab_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._QualificationsTab_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._QualificationsTab_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._QualificationsTab_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._QualificationsTab_Toolbars_Dock_Area_Left.Name = "_QualificationsTab_Toolbars_Dock_Area_Left"
        Me._QualificationsTab_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 402)
        Me._QualificationsTab_Toolbars_Dock_Area_Left.ToolbarsManager = Me.Qualifications
        '
        'Qualifications
        '
        Me.Qualifications.DesignerFlags = 1
        Me.Qualifications.DockWithinContainer = Me.QualificationsTab
        Me.Qualifications.ShowFullMenusDelay = 500
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8})
        UltraToolbar2.Text = "tbQualification"
        Me.Qualifications.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar2})
        Appearance39.Image = Global.Tortenix.Dashboard.My.Resources.Resources.MakeUp32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance39
        Appearance40.Image = Global.Tortenix.Dashboard.My.Resources.Resources.MakeUp32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.AppearanceOnRibbonGroup = Appearance40
        Appearance41.Image = Global.Tortenix.Dashboard.My.Resources.Resources.MakeUp32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.AppearanceOnToolbar = Appearance41
        Appearance42.Image = Global.Tortenix.Dashboard.My.Resources.Resources.MakeUp16
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance42
        ButtonTool9.SharedPropsInternal.Caption = "Add Qualification"
        Appearance43.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance43
        Appearance44.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.AppearanceOnRibbonGroup = Appearance44
        Appearance45.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.AppearanceOnToolbar = Appearance45
        Appearance46.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Delete32
        ButtonTool10.SharedPropsInternal.AppearancesSmall.Appearance = Appearance46
        ButtonTool10.SharedPropsInternal.Caption = "Remove Qualification"
        Me.Qualifications.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10})
        '
        '_QualificationsTab_Toolbars_Dock_Area_Right
        '
        Me._QualificationsTab_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._QualificationsTab_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._QualificationsTab_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._QualificationsTab_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._QualificationsTab_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(947, 27)
        Me._QualificationsTab_Toolbars_Dock_Area_Right.Name = "_QualificationsTab_Toolbars_Dock_Area_Right"
        Me._QualificationsTab_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 402)
        Me._QualificationsTab_Toolbars_Dock_Area_Right.ToolbarsManager = Me.Qualifications
        '
        '_QualificationsTab_Toolbars_Dock_Area_Bottom
        '
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 429)
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.Name = "_QualificationsTab_Toolbars_Dock_Area_Bottom"
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(947, 0)
        Me._QualificationsTab_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.Qualifications
        '
        '_QualificationsTab_Toolbars_Dock_Area_Top
        '
        Me._QualificationsTab_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._QualificationsTab_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._QualificationsTab_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._QualificationsTab_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._QualificationsTab_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._QualificationsTab_Toolbars_Dock_Area_Top.Name = "_QualificationsTab_Toolbars_Dock_Area_Top"
        Me._QualificationsTab_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(947, 27)
        Me._QualificationsTab_Toolbars_Dock_Area_Top.ToolbarsManager = Me.Qualifications
        '
        'TabNotes
        '
        Me.TabNotes.Controls.Add(Me.TortenixRichTextEditor1)
        Me.TabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabNotes.Name = "TabNotes"
        Me.TabNotes.Size = New System.Drawing.Size(947, 429)
        '
        'TortenixRichTextEditor1
        '
        Me.TortenixRichTextEditor1.AutoFitPastedImages = False
        Me.TortenixRichTextEditor1.DegradePastedImages = False
        Me.TortenixRichTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixRichTextEditor1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixRichTextEditor1.Name = "TortenixRichTextEditor1"
        Me.TortenixRichTextEditor1.PlainText = ""
        Me.TortenixRichTextEditor1.RTFText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Microsoft Sans" &
    " Serif Western;}}"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"\viewkind4\uc1\pard\sl240\slmult1\lang2057\f0\fs17\par"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"}"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
        Me.TortenixRichTextEditor1.Size = New System.Drawing.Size(947, 429)
        Me.TortenixRichTextEditor1.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.OptionsDialog
        Me.TortenixRichTextEditor1.TabIndex = 0
        Me.TortenixRichTextEditor1.WordWrap = False
        '
        'TabCorrespondence
        '
        Me.TabCorrespondence.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabCorrespondence.Name = "TabCorrespondence"
        Me.TabCorrespondence.Size = New System.Drawing.Size(947, 429)
        '
        'tabActivities
        '
        Me.tabActivities.Controls.Add(Me.UltraTabPageControl6_Fill_Panel)
        Me.tabActivities.Controls.Add(Me._tabActivities_Toolbars_Dock_Area_Left)
        Me.tabActivities.Controls.Add(Me._tabActivities_Toolbars_Dock_Area_Right)
        Me.tabActivities.Controls.Add(Me._tabActivities_Toolbars_Dock_Area_Bottom)
        Me.tabActivities.Controls.Add(Me._tabActivities_Toolbars_Dock_Area_Top)
        Me.tabActivities.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabActivities.Name = "tabActivities"
        Me.tabActivities.Size = New System.Drawing.Size(947, 429)
        '
        'UltraTabPageControl6_Fill_Panel
        '
        Me.UltraTabPageControl6_Fill_Panel.Controls.Add(Me.cbxToAssessment)
        Me.UltraTabPageControl6_Fill_Panel.Controls.Add(Me.cbxFromAssessment)
        Me.UltraTabPageControl6_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.UltraTabPageControl6_Fill_Panel.Controls.Add(Me.dgActivities)
        Me.UltraTabPageControl6_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl6_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl6_Fill_Panel.Location = New System.Drawing.Point(0, 27)
        Me.UltraTabPageControl6_Fill_Panel.Name = "UltraTabPageControl6_Fill_Panel"
        Me.UltraTabPageControl6_Fill_Panel.Size = New System.Drawing.Size(947, 402)
        Me.InboxControlStyler1.SetStyleSettings(Me.UltraTabPageControl6_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.UltraTabPageControl6_Fill_Panel.TabIndex = 0
        '
        'dgActivities
        '
        Me.dgActivities.DataSource = Me.bsTeacherActivities
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgActivities.DisplayLayout.Appearance = Appearance47
        Me.dgActivities.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn26.Header.VisiblePosition = 2
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.EditorComponent = Me.cbxActivity
        UltraGridColumn27.Header.VisiblePosition = 1
        UltraGridColumn27.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn27.Width = 240
        UltraGridColumn28.Header.VisiblePosition = 3
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.EditorComponent = Me.cbxFromAssessment
        UltraGridColumn29.Header.Caption = "From Assessment"
        UltraGridColumn29.Header.VisiblePosition = 4
        UltraGridColumn29.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn29.Width = 207
        UltraGridColumn30.EditorComponent = Me.cbxToAssessment
        UltraGridColumn30.Header.Caption = "To Assessment"
        UltraGridColumn30.Header.VisiblePosition = 5
        UltraGridColumn30.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn30.Width = 252
        UltraGridColumn31.Header.VisiblePosition = 6
        UltraGridColumn31.Hidden = True
        UltraGridColumn31.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn32.Header.VisiblePosition = 7
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 8
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 9
        UltraGridColumn34.Hidden = True
        UltraGridColumn35.Header.VisiblePosition = 10
        UltraGridColumn35.Hidden = True
        UltraGridColumn36.Header.VisiblePosition = 11
        UltraGridColumn36.Hidden = True
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn37.Header.Caption = "Activity Type"
        UltraGridColumn37.Header.VisiblePosition = 0
        UltraGridColumn37.Width = 246
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37})
        Me.dgActivities.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.dgActivities.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgActivities.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.dgActivities.DisplayLayout.GroupByBox.Appearance = Appearance48
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgActivities.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance49
        Me.dgActivities.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgActivities.DisplayLayout.GroupByBox.Hidden = True
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance50.BackColor2 = System.Drawing.SystemColors.Control
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgActivities.DisplayLayout.GroupByBox.PromptAppearance = Appearance50
        Me.dgActivities.DisplayLayout.MaxColScrollRegions = 1
        Me.dgActivities.DisplayLayout.MaxRowScrollRegions = 1
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgActivities.DisplayLayout.Override.ActiveCellAppearance = Appearance51
        Appearance52.BackColor = System.Drawing.SystemColors.Highlight
        Appearance52.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgActivities.DisplayLayout.Override.ActiveRowAppearance = Appearance52
        Me.dgActivities.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgActivities.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Me.dgActivities.DisplayLayout.Override.CardAreaAppearance = Appearance53
        Appearance54.BorderColor = System.Drawing.Color.Silver
        Appearance54.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgActivities.DisplayLayout.Override.CellAppearance = Appearance54
        Me.dgActivities.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgActivities.DisplayLayout.Override.CellPadding = 0
        Appearance55.BackColor = System.Drawing.SystemColors.Control
        Appearance55.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance55.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.BorderColor = System.Drawing.SystemColors.Window
        Me.dgActivities.DisplayLayout.Override.GroupByRowAppearance = Appearance55
        Appearance56.TextHAlignAsString = "Left"
        Me.dgActivities.DisplayLayout.Override.HeaderAppearance = Appearance56
        Me.dgActivities.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
        Me.dgActivities.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Me.dgActivities.DisplayLayout.Override.RowAppearance = Appearance57
        Me.dgActivities.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgActivities.DisplayLayout.Override.TemplateAddRowAppearance = Appearance58
        Me.dgActivities.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgActivities.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgActivities.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgActivities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActivities.Location = New System.Drawing.Point(0, 0)
        Me.dgActivities.Name = "dgActivities"
    End Sub

End Class
