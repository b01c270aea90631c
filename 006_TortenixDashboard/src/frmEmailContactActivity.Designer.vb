<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailContactActivity
    Inherits Tortenix.CoreV4.frmBase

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
        Me.components = New System.ComponentModel.Container
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Email")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Email")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintEmail")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ForwardEmail")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintEmail")
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ForwardEmail")
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.frmBase_Fill_Panel = New Infragistics.Win.Misc.UltraPanel
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.txtSubject = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtBcc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtCc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtFrom = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblBody = New Infragistics.Win.Misc.UltraLabel
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel
        Me.lblBcc = New Infragistics.Win.Misc.UltraLabel
        Me.lblCc = New Infragistics.Win.Misc.UltraLabel
        Me.lblTo = New Infragistics.Win.Misc.UltraLabel
        Me.lblFrom = New Infragistics.Win.Misc.UltraLabel
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.lblDateSent = New Infragistics.Win.Misc.UltraLabel
        Me.lblDateSentValue = New Infragistics.Win.Misc.UltraLabel
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel.ClientArea.SuspendLayout()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblDateSentValue)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblDateSent)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.WebBrowser1)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.txtSubject)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.txtBcc)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.txtCc)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.txtTo)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.txtFrom)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblBody)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblSubject)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblBcc)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblCc)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblTo)
        Me.frmBase_Fill_Panel.ClientArea.Controls.Add(Me.lblFrom)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel.ClientArea, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(837, 407)
        Me.frmBase_Fill_Panel.TabIndex = 4
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(67, 186)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(758, 209)
        Me.InboxControlStyler1.SetStyleSettings(Me.WebBrowser1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.WebBrowser1.TabIndex = 18
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(67, 153)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ReadOnly = True
        Me.txtSubject.Size = New System.Drawing.Size(741, 21)
        Me.txtSubject.TabIndex = 17
        '
        'txtBcc
        '
        Me.txtBcc.Location = New System.Drawing.Point(67, 124)
        Me.txtBcc.Name = "txtBcc"
        Me.txtBcc.ReadOnly = True
        Me.txtBcc.Size = New System.Drawing.Size(741, 21)
        Me.txtBcc.TabIndex = 16
        '
        'txtCc
        '
        Me.txtCc.Location = New System.Drawing.Point(67, 95)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.ReadOnly = True
        Me.txtCc.Size = New System.Drawing.Size(741, 21)
        Me.txtCc.TabIndex = 15
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(67, 66)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.ReadOnly = True
        Me.txtTo.Size = New System.Drawing.Size(741, 21)
        Me.txtTo.TabIndex = 14
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(67, 37)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.ReadOnly = True
        Me.txtFrom.Size = New System.Drawing.Size(741, 21)
        Me.txtFrom.TabIndex = 13
        '
        'lblBody
        '
        appearance1.TextHAlignAsString = "Right"
        Me.lblBody.Appearance = appearance1
        Me.lblBody.Location = New System.Drawing.Point(3, 186)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(59, 23)
        Me.lblBody.TabIndex = 12
        Me.lblBody.Text = "Body:"
        '
        'lblSubject
        '
        appearance2.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = appearance2
        Me.lblSubject.Location = New System.Drawing.Point(2, 157)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(59, 23)
        Me.lblSubject.TabIndex = 11
        Me.lblSubject.Text = "Subject:"
        '
        'lblBcc
        '
        appearance3.TextHAlignAsString = "Right"
        Me.lblBcc.Appearance = appearance3
        Me.lblBcc.Location = New System.Drawing.Point(2, 128)
        Me.lblBcc.Name = "lblBcc"
        Me.lblBcc.Size = New System.Drawing.Size(59, 23)
        Me.lblBcc.TabIndex = 10
        Me.lblBcc.Text = "Bcc:"
        '
        'lblCc
        '
        appearance4.TextHAlignAsString = "Right"
        Me.lblCc.Appearance = appearance4
        Me.lblCc.Location = New System.Drawing.Point(2, 99)
        Me.lblCc.Name = "lblCc"
        Me.lblCc.Size = New System.Drawing.Size(59, 23)
        Me.lblCc.TabIndex = 9
        Me.lblCc.Text = "Cc:"
        '
        'lblTo
        '
        appearance5.TextHAlignAsString = "Right"
        Me.lblTo.Appearance = appearance5
        Me.lblTo.Location = New System.Drawing.Point(2, 70)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(59, 23)
        Me.lblTo.TabIndex = 8
        Me.lblTo.Text = "To:"
        '
        'lblFrom
        '
        appearance6.TextHAlignAsString = "Right"
        Me.lblFrom.Appearance = appearance6
        Me.lblFrom.Location = New System.Drawing.Point(2, 41)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(59, 23)
        Me.lblFrom.TabIndex = 7
        Me.lblFrom.Text = "From:"
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
        RibbonTab1.Caption = "Email"
        RibbonGroup1.Caption = "Email"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        appearance7.Image = My.Resources.Resources.Print32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = appearance7
        appearance8.Image = My.Resources.Resources.Print16
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = appearance8
        ButtonTool4.SharedPropsInternal.Caption = "Print Email"
        appearance9.Image = My.Resources.Resources.EmailForward32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = appearance9
        ButtonTool5.SharedPropsInternal.Caption = "Forward Email"
        appearance10.Image = My.Resources.Resources.Close32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = appearance10
        ButtonTool6.SharedPropsInternal.Caption = "Close"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6})
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 407)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(837, 162)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 407)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(837, 162)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 569)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(837, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'lblDateSent
        '
        appearance11.TextHAlignAsString = "Right"
        Me.lblDateSent.Appearance = appearance11
        Me.lblDateSent.Location = New System.Drawing.Point(3, 12)
        Me.lblDateSent.Name = "lblDateSent"
        Me.lblDateSent.Size = New System.Drawing.Size(58, 24)
        Me.lblDateSent.TabIndex = 20
        Me.lblDateSent.Text = "Date Sent:"
        '
        'lblDateSentValue
        '
        Me.lblDateSentValue.Location = New System.Drawing.Point(67, 12)
        Me.lblDateSentValue.Name = "lblDateSentValue"
        Me.lblDateSentValue.Size = New System.Drawing.Size(741, 24)
        Me.lblDateSentValue.TabIndex = 21
        '
        'frmEmailContactActivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(837, 569)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.MinimumSize = New System.Drawing.Size(837, 569)
        Me.Name = "frmEmailContactActivity"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Customer Email Contact Activity"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.frmBase_Fill_Panel.ClientArea.PerformLayout()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBcc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frmBase_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents txtSubject As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBcc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFrom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBody As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBcc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFrom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents lblDateSentValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDateSent As Infragistics.Win.Misc.UltraLabel
End Class
