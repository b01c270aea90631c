<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGovDisclosureDocType
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblGovDisclosureDocTypeDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtGovDisclosureDocTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Governor Disclosure Document Type.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of a Governor Disclosure Document Type.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("The filename of the attached document will display here.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("The filename of the attached document will display here.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("UploadDocument")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DownloadDocument")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DownloadDocument")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("UploadDocument")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteDocument")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblGovDisclosureDocTypeDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGovDisclosureDocTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDocumentTypeName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGovDisclosureDocTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocumentTypeName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(726, 191)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "GovDisclosureDocType"
        '
        'lblGovDisclosureDocTypeDsc
        '
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblGovDisclosureDocTypeDsc.Appearance = Appearance8
        Me.lblGovDisclosureDocTypeDsc.Location = New System.Drawing.Point(31, 35)
        Me.lblGovDisclosureDocTypeDsc.Name = "lblGovDisclosureDocTypeDsc"
        Me.lblGovDisclosureDocTypeDsc.Size = New System.Drawing.Size(215, 23)
        Me.lblGovDisclosureDocTypeDsc.TabIndex = 10
        Me.lblGovDisclosureDocTypeDsc.Text = "Disclosure Document Type Description:"
        UltraToolTipInfo6.ToolTipText = "Type the name of a Governor Disclosure Document Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblGovDisclosureDocTypeDsc, UltraToolTipInfo6)
        '
        'PadlockExtender1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtGovDisclosureDocTypeDsc, Tortenix.CoreV4.EnableType.None)
        '
        'txtGovDisclosureDocTypeDsc
        '
        Me.txtGovDisclosureDocTypeDsc.Location = New System.Drawing.Point(252, 35)
        Me.txtGovDisclosureDocTypeDsc.MaxLength = 30
        Me.txtGovDisclosureDocTypeDsc.Name = "txtGovDisclosureDocTypeDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtGovDisclosureDocTypeDsc, 2)
        Me.txtGovDisclosureDocTypeDsc.Size = New System.Drawing.Size(282, 21)
        Me.txtGovDisclosureDocTypeDsc.TabIndex = 11
        UltraToolTipInfo7.ToolTipText = "Type the name of a Governor Disclosure Document Type."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGovDisclosureDocTypeDsc, UltraToolTipInfo7)
        '
        'UltraLabel1
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance9
        Me.UltraLabel1.Location = New System.Drawing.Point(31, 62)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(215, 23)
        Me.UltraLabel1.TabIndex = 12
        Me.UltraLabel1.Text = "Disclosure Document Type Name:"
        UltraToolTipInfo12.ToolTipText = "The filename of the attached document will display here."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo12)
        '
        'txtDocumentTypeName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDocumentTypeName, Tortenix.CoreV4.EnableType.None)
        Me.txtDocumentTypeName.Location = New System.Drawing.Point(252, 62)
        Me.txtDocumentTypeName.MaxLength = 30
        Me.txtDocumentTypeName.Name = "txtDocumentTypeName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDocumentTypeName, 2)
        Me.txtDocumentTypeName.ReadOnly = True
        Me.txtDocumentTypeName.Size = New System.Drawing.Size(282, 21)
        Me.txtDocumentTypeName.TabIndex = 13
        UltraToolTipInfo13.ToolTipText = "The filename of the attached document will display here."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDocumentTypeName, UltraToolTipInfo13)
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.UltraToolbarsManager1.Office2007UICompatibility = False
        RibbonTab2.Caption = "Home"
        RibbonGroup4.Caption = "Document"
        ButtonTool12.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool2, ButtonTool1})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup4})
        Me.UltraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab2})
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Appearance10.Image = My.Resources.Resources.GoDown32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        ButtonTool7.SharedPropsInternal.Caption = "Download Document"
        Appearance11.Image = My.Resources.Resources.GoUp32
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        ButtonTool23.SharedPropsInternal.Caption = "Upload Document"
        Appearance2.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        ButtonTool4.SharedPropsInternal.Caption = "Delete Document"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool23, ButtonTool4})
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.txtDocumentTypeName)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.lblGovDisclosureDocTypeDsc)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.txtGovDisclosureDocTypeDsc)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(726, 191)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 191)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(726, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 191)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(726, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 191)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(726, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'frmGovDisclosureDocType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(726, 380)
        Me.Name = "frmGovDisclosureDocType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Governor Disclosure Document Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGovDisclosureDocTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocumentTypeName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDocumentTypeName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As Panel
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
