<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayScale
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblPayScalePoint", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScalePoint")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EffectiveDate")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale01Amt")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale02Amt")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale03Amt")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale04Amt")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale05Amt")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale06Amt")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale07Amt")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale08Amt")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale09Amt")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale10Amt")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale11Amt")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayScale12Amt")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPayScale")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tblPayScalePoints")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("EffectiveDate")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRate")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddRate")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("EffectiveDate")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddRate")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRate")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuPayScale")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddRate")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveRate")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPayScale))
        Dim TextBoxToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pay Scale", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pay Scale", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RadioButtonToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Salary/Hourly", Infragistics.Win.DefaultableBoolean.[Default])
        Dim TextBoxToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pay Scale", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TextBoxToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Pay Scale", Infragistics.Win.DefaultableBoolean.[Default])
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dtpEffectiveDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dgPayScalePoints = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BsPayScalePoint = New System.Windows.Forms.BindingSource(Me.components)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbPayScale = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.txtPayScaleDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTeacher = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabPayScales = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.gbxRate = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optPaymentType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtPayScaleShortDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl1_Fill_Panel.SuspendLayout()
        CType(Me.dtpEffectiveDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPayScalePoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BsPayScalePoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPayScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayScaleDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPayScales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPayScales.SuspendLayout()
        CType(Me.gbxRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxRate.SuspendLayout()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayScaleShortDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPayScaleShortDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPayScaleDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tabPayScales)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1020, 471)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraTabPageControl1_Fill_Panel)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1016, 350)
        '
        'UltraTabPageControl1_Fill_Panel
        '
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me.dtpEffectiveDate)
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me.dgPayScalePoints)
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.UltraTabPageControl1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl1_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1_Fill_Panel.Name = "UltraTabPageControl1_Fill_Panel"
        Me.UltraTabPageControl1_Fill_Panel.Size = New System.Drawing.Size(1016, 350)
        Me.InboxControlStyler1.SetStyleSettings(Me.UltraTabPageControl1_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.UltraTabPageControl1_Fill_Panel.TabIndex = 0
        '
        'dtpEffectiveDate
        '
        Me.dtpEffectiveDate.DateTime = New Date(2012, 3, 5, 0, 0, 0, 0)
        Me.dtpEffectiveDate.Location = New System.Drawing.Point(-10000, -10000)
        Me.dtpEffectiveDate.Name = "dtpEffectiveDate"
        Me.dtpEffectiveDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpEffectiveDate.TabIndex = 28
        Me.dtpEffectiveDate.Value = New Date(2012, 3, 5, 0, 0, 0, 0)
        '
        'dgPayScalePoints
        '
        Me.dgPayScalePoints.DataSource = Me.BsPayScalePoint
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Effective Date"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.Format = "c"
        UltraGridColumn4.Header.Caption = "Point 1"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Format = "c"
        UltraGridColumn5.Header.Caption = "Point 2"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Format = "c"
        UltraGridColumn6.Header.Caption = "Point 3"
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn7.Format = "c"
        UltraGridColumn7.Header.Caption = "Point 4"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn8.Format = "c"
        UltraGridColumn8.Header.Caption = "Point 5"
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn9.Format = "c"
        UltraGridColumn9.Header.Caption = "Point 6"
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn10.Format = "c"
        UltraGridColumn10.Header.Caption = "Point 7"
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn11.Format = "c"
        UltraGridColumn11.Header.Caption = "Point 8"
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn12.Format = "c"
        UltraGridColumn12.Header.Caption = "Point 9"
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn13.Format = "c"
        UltraGridColumn13.Header.Caption = "Point 10"
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn14.Format = "c"
        UltraGridColumn14.Header.Caption = "Point 11"
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn15.Format = "c"
        UltraGridColumn15.Header.Caption = "Point 12"
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17})
        Me.dgPayScalePoints.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgPayScalePoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPayScalePoints.Location = New System.Drawing.Point(0, 27)
        Me.dgPayScalePoints.Name = "dgPayScalePoints"
        Me.dgPayScalePoints.Size = New System.Drawing.Size(1016, 323)
        Me.dgPayScalePoints.TabIndex = 0
        Me.dgPayScalePoints.TabStop = False
        '
        'BsPayScalePoint
        '
        Me.BsPayScalePoint.DataSource = GetType(Tortenix.DataObject.Models.tblPayScalePoint)
        '
        '_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 27)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 323)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbPayScale
        '
        'tbPayScale
        '
        Me.tbPayScale.DesignerFlags = 1
        Me.tbPayScale.DockWithinContainer = Me.UltraTabPageControl1_Fill_Panel
        Me.tbPayScale.ImageListSmall = Me.ImageList1
        Me.tbPayScale.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ControlContainerTool1.ControlName = "dtpEffectiveDate"
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1, ButtonTool2, ButtonTool1})
        UltraToolbar1.Text = "tblPayScalePoints"
        Me.tbPayScale.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        ControlContainerTool2.ControlName = "dtpEffectiveDate"
        ControlContainerTool2.SharedPropsInternal.Caption = "Effective Date"
        Appearance5.Image = My.Resources.Resources.New32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = My.Resources.Resources.New16
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool4.SharedPropsInternal.Caption = "Add Rate"
        Appearance7.Image = My.Resources.Resources.Delete32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = My.Resources.Resources.Delete16
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool3.SharedPropsInternal.Caption = "Remove Rate"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuPayScale"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        Me.tbPayScale.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2, ButtonTool4, ButtonTool3, PopupMenuTool1})
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Delete16.png")
        Me.ImageList1.Images.SetKeyName(1, "New16.png")
        '
        '_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1016, 27)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 323)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbPayScale
        '
        '_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 350)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1016, 0)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbPayScale
        '
        '_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1016, 27)
        Me._UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbPayScale
        '
        'txtPayScaleDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPayScaleDsc, Tortenix.CoreV4.EnableType.Always)
        Me.txtPayScaleDsc.Location = New System.Drawing.Point(114, 17)
        Me.txtPayScaleDsc.MaxLength = 100
        Me.txtPayScaleDsc.Name = "txtPayScaleDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPayScaleDsc, 2)
        Me.txtPayScaleDsc.Size = New System.Drawing.Size(157, 21)
        Me.txtPayScaleDsc.TabIndex = 5
        TextBoxToolTipInfo8.ToolTipTextFormatted = "Type a name for this pay scale"
        TextBoxToolTipInfo8.ToolTipTitle = "Pay Scale"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayScaleDsc, TextBoxToolTipInfo8)
        '
        'lblTeacher
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTeacher.Appearance = Appearance3
        Me.lblTeacher.Location = New System.Drawing.Point(32, 17)
        Me.lblTeacher.Name = "lblTeacher"
        Me.lblTeacher.Size = New System.Drawing.Size(76, 23)
        Me.lblTeacher.TabIndex = 31
        Me.lblTeacher.Text = "Pay Scale:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for this pay scale"
        UltraToolTipInfo1.ToolTipTitle = "Pay Scale"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblTeacher, UltraToolTipInfo1)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1016, 350)
        '
        'tabPayScales
        '
        Me.tabPayScales.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabPayScales.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPayScales.Controls.Add(Me.UltraTabPageControl1)
        Me.tabPayScales.Location = New System.Drawing.Point(0, 75)
        Me.tabPayScales.Name = "tabPayScales"
        Me.tabPayScales.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPayScales.Size = New System.Drawing.Size(1020, 376)
        Me.tabPayScales.TabIndex = 0
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Pay Scale Points"
        Me.tabPayScales.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.tabPayScales.TabStop = False
        '
        'gbxRate
        '
        Me.gbxRate.Controls.Add(Me.optPaymentType)
        Me.gbxRate.Location = New System.Drawing.Point(351, 6)
        Me.gbxRate.Name = "gbxRate"
        Me.gbxRate.Size = New System.Drawing.Size(239, 51)
        Me.gbxRate.TabIndex = 0
        Me.gbxRate.Text = "Payment Type"
        '
        'optPaymentType
        '
        Me.optPaymentType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "S"
        ValueListItem1.DisplayText = "Salary"
        ValueListItem2.DataValue = "H"
        ValueListItem2.DisplayText = "Hourly Rate"
        Me.optPaymentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optPaymentType.ItemSpacingHorizontal = 8
        Me.optPaymentType.ItemSpacingVertical = 8
        Me.optPaymentType.Location = New System.Drawing.Point(17, 19)
        Me.optPaymentType.Name = "optPaymentType"
        Me.optPaymentType.Size = New System.Drawing.Size(200, 29)
        Me.optPaymentType.TabIndex = 10
        RadioButtonToolTipInfo1.ToolTipTextFormatted = "Choose whether the payment is <br/>by the hour or a fixed salary"
        RadioButtonToolTipInfo1.ToolTipTitle = "Salary/Hourly"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPaymentType, RadioButtonToolTipInfo1)
        '
        'txtPayScaleShortDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtPayScaleShortDsc, Tortenix.CoreV4.EnableType.Always)
        Me.txtPayScaleShortDsc.Location = New System.Drawing.Point(114, 44)
        Me.txtPayScaleShortDsc.MaxLength = 10
        Me.txtPayScaleShortDsc.Name = "txtPayScaleShortDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtPayScaleShortDsc, 2)
        Me.txtPayScaleShortDsc.Size = New System.Drawing.Size(157, 21)
        Me.txtPayScaleShortDsc.TabIndex = 32
        TextBoxToolTipInfo1.ToolTipTextFormatted = "Type a name for this pay scale"
        TextBoxToolTipInfo1.ToolTipTitle = "Pay Scale"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayScaleShortDsc, TextBoxToolTipInfo1)
        '
        'UltraLabel1
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 44)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 33
        Me.UltraLabel1.Text = "Short Description:"
        TextBoxToolTipInfo9.ToolTipTextFormatted = "Type a name for this pay scale"
        TextBoxToolTipInfo9.ToolTipTitle = "Pay Scale"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, TextBoxToolTipInfo9)
        '
        'frmPayScale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1020, 660)
        Me.Name = "frmPayScale"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pay Scales"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel.PerformLayout()
        CType(Me.dtpEffectiveDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPayScalePoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BsPayScalePoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPayScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayScaleDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPayScales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPayScales.ResumeLayout(False)
        CType(Me.gbxRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxRate.ResumeLayout(False)
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayScaleShortDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbPayScale As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents txtPayScaleDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTeacher As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxRate As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optPaymentType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tabPayScales As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents dtpEffectiveDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dgPayScalePoints As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents _UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UltraTabPageControl1_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents BsPayScalePoint As BindingSource
    Friend WithEvents txtPayScaleShortDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
