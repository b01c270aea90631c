<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeContacts
    Inherits Tortenix.Dashboard.frmSingleBase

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ribbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim ribbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim butMerge As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Merge")
        Dim butAutoMerge As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AutoMerge")
        Dim butClear As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim butPrevious As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim butSkip As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Skip")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Merge")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Skip")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AutoMerge")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblMatched = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPrimary = New Infragistics.Win.Misc.UltraLabel()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.bsContactCategories = New System.Windows.Forms.BindingSource(Me.components)
        Me.bwGetMatches = New System.ComponentModel.BackgroundWorker()
        Me.lblPrimaryType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMatchedType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMatchType = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlProgress = New System.Windows.Forms.Panel()
        Me.picMerge = New System.Windows.Forms.PictureBox()
        Me.lblMerge = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress.SuspendLayout()
        CType(Me.picMerge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlProgress)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(6)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(811, 337)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblMatched
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.lblMatched.Appearance = Appearance1
        Me.lblMatched.AutoSize = True
        Me.lblMatched.Location = New System.Drawing.Point(276, 36)
        Me.lblMatched.Name = "lblMatched"
        Me.lblMatched.Size = New System.Drawing.Size(90, 14)
        Me.lblMatched.TabIndex = 2
        Me.lblMatched.Text = "Matched Contact"
        '
        'lblPrimary
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.lblPrimary.Appearance = Appearance2
        Me.lblPrimary.AutoSize = True
        Me.lblPrimary.Location = New System.Drawing.Point(20, 36)
        Me.lblPrimary.Name = "lblPrimary"
        Me.lblPrimary.Size = New System.Drawing.Size(85, 14)
        Me.lblPrimary.TabIndex = 1
        Me.lblPrimary.Text = "Primary Contact"
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbMain.Office2007UICompatibility = False
        ribbonTab1.Caption = "Home"
        ribbonGroup1.Caption = "Merge"
        butMerge.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        butMerge.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        butAutoMerge.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        butClear.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        butPrevious.InstanceProps.IsFirstInGroup = True
        butPrevious.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        butSkip.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        butSkip.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ribbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {butMerge, butAutoMerge, butClear, butPrevious, butSkip})
        ribbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {ribbonGroup1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbonTab1})
        Appearance11.Image = Global.Tortenix.Dashboard.My.Resources.Resources.AllocateSlip32
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        ButtonTool16.SharedPropsInternal.Caption = "Merge"
        Appearance13.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Forward32
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool15.SharedPropsInternal.Caption = "Next"
        Appearance5.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Back32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        ButtonTool1.SharedPropsInternal.Caption = "Previous"
        Appearance3.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Stop32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        ButtonTool2.SharedPropsInternal.Caption = "Clear"
        Appearance12.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Cogs32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        ButtonTool7.SharedPropsInternal.Caption = "Auto Merge"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool15, ButtonTool1, ButtonTool2, ButtonTool7})
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 337)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(811, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 337)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(811, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 337)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(811, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'lblPrimaryType
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.lblPrimaryType.Appearance = Appearance4
        Me.lblPrimaryType.AutoSize = True
        Me.lblPrimaryType.Location = New System.Drawing.Point(20, 206)
        Me.lblPrimaryType.Name = "lblPrimaryType"
        Me.lblPrimaryType.Size = New System.Drawing.Size(85, 14)
        Me.lblPrimaryType.TabIndex = 7
        Me.lblPrimaryType.Text = "Primary Contact"
        '
        'lblMatchedType
        '
        Appearance10.TextHAlignAsString = "Left"
        Me.lblMatchedType.Appearance = Appearance10
        Me.lblMatchedType.AutoSize = True
        Me.lblMatchedType.Location = New System.Drawing.Point(276, 206)
        Me.lblMatchedType.Name = "lblMatchedType"
        Me.lblMatchedType.Size = New System.Drawing.Size(90, 14)
        Me.lblMatchedType.TabIndex = 8
        Me.lblMatchedType.Text = "Matched Contact"
        '
        'lblMatchType
        '
        Appearance7.TextHAlignAsString = "Left"
        Me.lblMatchType.Appearance = Appearance7
        Me.lblMatchType.AutoSize = True
        Me.lblMatchType.Location = New System.Drawing.Point(543, 36)
        Me.lblMatchType.Name = "lblMatchType"
        Me.lblMatchType.Size = New System.Drawing.Size(90, 14)
        Me.lblMatchType.TabIndex = 9
        Me.lblMatchType.Text = "Matched Contact"
        '
        'UltraLabel1
        '
        Appearance8.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance8
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel1.Location = New System.Drawing.Point(19, 15)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(128, 21)
        Me.UltraLabel1.TabIndex = 14
        Me.UltraLabel1.Text = "Primary Contact"
        '
        'UltraLabel2
        '
        Appearance14.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance14
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel2.Location = New System.Drawing.Point(275, 15)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(135, 21)
        Me.UltraLabel2.TabIndex = 15
        Me.UltraLabel2.Text = "Matched Contact"
        '
        'UltraLabel3
        '
        Appearance15.TextHAlignAsString = "Left"
        Me.UltraLabel3.Appearance = Appearance15
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel3.Location = New System.Drawing.Point(543, 15)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(96, 21)
        Me.UltraLabel3.TabIndex = 16
        Me.UltraLabel3.Text = "Matched By"
        '
        'UltraLabel4
        '
        Appearance9.TextHAlignAsString = "Left"
        Me.UltraLabel4.Appearance = Appearance9
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel4.Location = New System.Drawing.Point(20, 186)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(139, 17)
        Me.UltraLabel4.TabIndex = 17
        Me.UltraLabel4.Text = "Primary Contact Type"
        '
        'UltraLabel5
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.UltraLabel5.Appearance = Appearance6
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel5.Location = New System.Drawing.Point(276, 186)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(144, 17)
        Me.UltraLabel5.TabIndex = 18
        Me.UltraLabel5.Text = "Matched Contact Type"
        '
        'pnlProgress
        '
        Me.pnlProgress.Controls.Add(Me.picMerge)
        Me.pnlProgress.Controls.Add(Me.lblMerge)
        Me.pnlProgress.Controls.Add(Me.UltraLabel1)
        Me.pnlProgress.Controls.Add(Me.UltraLabel5)
        Me.pnlProgress.Controls.Add(Me.lblMatched)
        Me.pnlProgress.Controls.Add(Me.UltraLabel4)
        Me.pnlProgress.Controls.Add(Me.lblPrimary)
        Me.pnlProgress.Controls.Add(Me.UltraLabel3)
        Me.pnlProgress.Controls.Add(Me.lblMatchedType)
        Me.pnlProgress.Controls.Add(Me.UltraLabel2)
        Me.pnlProgress.Controls.Add(Me.lblPrimaryType)
        Me.pnlProgress.Controls.Add(Me.lblMatchType)
        Me.pnlProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProgress.Location = New System.Drawing.Point(0, 0)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(811, 337)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlProgress, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlProgress.TabIndex = 23
        '
        'picMerge
        '
        Me.picMerge.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Tick16
        Me.picMerge.Location = New System.Drawing.Point(738, 186)
        Me.picMerge.Name = "picMerge"
        Me.picMerge.Size = New System.Drawing.Size(19, 34)
        Me.InboxControlStyler1.SetStyleSettings(Me.picMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.picMerge.TabIndex = 20
        Me.picMerge.TabStop = False
        '
        'lblMerge
        '
        Appearance16.TextHAlignAsString = "Left"
        Me.lblMerge.Appearance = Appearance16
        Me.lblMerge.AutoSize = True
        Me.lblMerge.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblMerge.Location = New System.Drawing.Point(554, 186)
        Me.lblMerge.Name = "lblMerge"
        Me.lblMerge.Size = New System.Drawing.Size(178, 17)
        Me.lblMerge.TabIndex = 19
        Me.lblMerge.Text = "Contacts will Not be Merged"
        '
        'frmMergeContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 526)
        Me.Margin = New System.Windows.Forms.Padding(11)
        Me.Name = "frmMergeContacts"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Merge Contacts"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress.ResumeLayout(False)
        Me.pnlProgress.PerformLayout()
        CType(Me.picMerge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblMatched As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrimary As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsContactCategories As System.Windows.Forms.BindingSource
    Friend WithEvents bwGetMatches As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMatchType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrimaryType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMatchedType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents lblMerge As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picMerge As System.Windows.Forms.PictureBox

End Class
