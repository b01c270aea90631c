<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCall
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Phone")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Call")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Hangup")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Hold")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Retrieve")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Hangup")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCall))
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Call")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Hold")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Retrieve")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmCall_Fill_Panel = New System.Windows.Forms.Panel()
        Me.lblStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblContact = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblContactLabel = New Infragistics.Win.Misc.UltraLabel()
        Me._frmCall_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmCall_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmCall_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmCall_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmCall_Fill_Panel.SuspendLayout()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Phone"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool6, ButtonTool8})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        ButtonTool3.SharedPropsInternal.Caption = "Hangup"
        ButtonTool3.SharedPropsInternal.Enabled = False
        Appearance12.Image = My.Resources.Resources.Call32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        ButtonTool4.SharedPropsInternal.Caption = "Call"
        Appearance13.Image = My.Resources.Resources.Hold32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool5.SharedPropsInternal.Caption = "Hold"
        ButtonTool5.SharedPropsInternal.Enabled = False
        Appearance14.Image = My.Resources.Resources.Retrieve32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool7.SharedPropsInternal.Caption = "Retrieve"
        ButtonTool7.SharedPropsInternal.Enabled = False
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool7})
        '
        'frmCall_Fill_Panel
        '
        Me.frmCall_Fill_Panel.Controls.Add(Me.lblStatus)
        Me.frmCall_Fill_Panel.Controls.Add(Me.UltraLabel3)
        Me.frmCall_Fill_Panel.Controls.Add(Me.txtTelNo)
        Me.frmCall_Fill_Panel.Controls.Add(Me.lblDuration)
        Me.frmCall_Fill_Panel.Controls.Add(Me.UltraLabel6)
        Me.frmCall_Fill_Panel.Controls.Add(Me.lblTelNo)
        Me.frmCall_Fill_Panel.Controls.Add(Me.lblContact)
        Me.frmCall_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmCall_Fill_Panel.Controls.Add(Me.lblContactLabel)
        Me.frmCall_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmCall_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmCall_Fill_Panel.Location = New System.Drawing.Point(8, 158)
        Me.frmCall_Fill_Panel.Name = "frmCall_Fill_Panel"
        Me.frmCall_Fill_Panel.Size = New System.Drawing.Size(296, 117)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmCall_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmCall_Fill_Panel.TabIndex = 0
        '
        'lblStatus
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblStatus.Appearance = Appearance1
        Me.lblStatus.Location = New System.Drawing.Point(61, 86)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(208, 19)
        Me.lblStatus.TabIndex = 10
        Me.lblStatus.Text = "Idle"
        '
        'UltraLabel3
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance2
        Me.UltraLabel3.Location = New System.Drawing.Point(9, 86)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(42, 19)
        Me.UltraLabel3.TabIndex = 9
        Me.UltraLabel3.Text = "Status:"
        '
        'txtTelNo
        '
        Me.txtTelNo.Location = New System.Drawing.Point(149, 6)
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(105, 21)
        Me.txtTelNo.TabIndex = 8
        Me.txtTelNo.Visible = False
        '
        'lblDuration
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblDuration.Appearance = Appearance3
        Me.lblDuration.Location = New System.Drawing.Point(61, 61)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(208, 19)
        Me.lblDuration.TabIndex = 6
        '
        'UltraLabel6
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance8
        Me.UltraLabel6.Location = New System.Drawing.Point(9, 61)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(54, 19)
        Me.UltraLabel6.TabIndex = 5
        Me.UltraLabel6.Text = "Duration:"
        '
        'lblTelNo
        '
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTelNo.Appearance = Appearance9
        Me.lblTelNo.Location = New System.Drawing.Point(61, 36)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(98, 19)
        Me.lblTelNo.TabIndex = 3
        '
        'lblContact
        '
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblContact.Appearance = Appearance6
        Me.lblContact.Location = New System.Drawing.Point(61, 11)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(208, 19)
        Me.lblContact.TabIndex = 2
        Me.lblContact.Text = "{Contact}"
        '
        'UltraLabel2
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance7
        Me.UltraLabel2.Location = New System.Drawing.Point(9, 36)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(62, 19)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Tel No:"
        '
        'lblContactLabel
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblContactLabel.Appearance = Appearance4
        Me.lblContactLabel.Location = New System.Drawing.Point(9, 11)
        Me.lblContactLabel.Name = "lblContactLabel"
        Me.lblContactLabel.Size = New System.Drawing.Size(62, 19)
        Me.lblContactLabel.TabIndex = 0
        Me.lblContactLabel.Text = "Contact:"
        '
        '_frmCall_Toolbars_Dock_Area_Left
        '
        Me._frmCall_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCall_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmCall_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmCall_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmCall_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._frmCall_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmCall_Toolbars_Dock_Area_Left.Name = "_frmCall_Toolbars_Dock_Area_Left"
        Me._frmCall_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 117)
        Me._frmCall_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        '_frmCall_Toolbars_Dock_Area_Right
        '
        Me._frmCall_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCall_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmCall_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmCall_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmCall_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._frmCall_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(304, 158)
        Me._frmCall_Toolbars_Dock_Area_Right.Name = "_frmCall_Toolbars_Dock_Area_Right"
        Me._frmCall_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 117)
        Me._frmCall_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmCall_Toolbars_Dock_Area_Top
        '
        Me._frmCall_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCall_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmCall_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmCall_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmCall_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmCall_Toolbars_Dock_Area_Top.Name = "_frmCall_Toolbars_Dock_Area_Top"
        Me._frmCall_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(312, 158)
        Me._frmCall_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmCall_Toolbars_Dock_Area_Bottom
        '
        Me._frmCall_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmCall_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmCall_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmCall_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmCall_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._frmCall_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 275)
        Me._frmCall_Toolbars_Dock_Area_Bottom.Name = "_frmCall_Toolbars_Dock_Area_Bottom"
        Me._frmCall_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(312, 8)
        Me._frmCall_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'frmCall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(312, 283)
        Me.Controls.Add(Me.frmCall_Fill_Panel)
        Me.Controls.Add(Me._frmCall_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmCall_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmCall_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmCall_Toolbars_Dock_Area_Bottom)
        Me.Name = "frmCall"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Call Manager"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmCall_Fill_Panel.ResumeLayout(False)
        Me.frmCall_Fill_Panel.PerformLayout()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmCall_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmCall_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmCall_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmCall_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmCall_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblContact As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblContactLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
End Class
