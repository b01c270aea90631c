<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactDocument
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ContactDocuments")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Attachments")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachFile")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenAttachment")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScanDocument")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbNotes")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixContactDocument))
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuContactActivity")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachFile")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenAttachment")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScanDocument")
        Me.TortenixContactActivity_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.lvContactDocument = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAttachments = New Infragistics.Win.UltraWinListView.UltraListView()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.bsContactActivity = New System.Windows.Forms.BindingSource(Me.components)
        Me.TortenixContactActivity_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.lvContactDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TortenixContactActivity_Fill_Panel
        '
        Me.TortenixContactActivity_Fill_Panel.Controls.Add(Me.SplitContainer)
        Me.TortenixContactActivity_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixContactActivity_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactActivity_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.TortenixContactActivity_Fill_Panel.Name = "TortenixContactActivity_Fill_Panel"
        Me.TortenixContactActivity_Fill_Panel.Size = New System.Drawing.Size(628, 202)
        Me.TortenixContactActivity_Fill_Panel.TabIndex = 0
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.lvContactDocument)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.lvAttachments)
        Me.SplitContainer.Panel2Collapsed = True
        Me.SplitContainer.Size = New System.Drawing.Size(628, 202)
        Me.SplitContainer.SplitterDistance = 144
        Me.SplitContainer.TabIndex = 1
        '
        'lvContactDocument
        '
        Me.lvContactDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvContactDocument.Location = New System.Drawing.Point(0, 0)
        Me.lvContactDocument.Name = "lvContactDocument"
        Me.lvContactDocument.Size = New System.Drawing.Size(628, 202)
        Me.lvContactDocument.TabIndex = 0
        Me.lvContactDocument.Text = "UltraListView1"
        '
        'lvAttachments
        '
        Me.lvAttachments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAttachments.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[True]
        Me.lvAttachments.Location = New System.Drawing.Point(0, 0)
        Me.lvAttachments.Name = "lvAttachments"
        Me.lvAttachments.Size = New System.Drawing.Size(150, 46)
        Me.lvAttachments.TabIndex = 1
        Me.lvAttachments.Text = "UltraListView1"
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Left
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Left"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 202)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Right
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(628, 158)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Right"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 202)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Top
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Top"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(628, 158)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 360)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Bottom"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(628, 0)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Contact Documents"
        RibbonGroup1.Caption = "Attachments"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool8})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Text = "tbNotes"
        UltraToolbar1.Visible = False
        Me.tbManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance1.Image = My.Resources.Resources.Application32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool5.SharedPropsInternal.Caption = "New Note"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool7.SharedPropsInternal.Caption = "Group"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuContactActivity"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19, ButtonTool22})
        Appearance20.Image = My.Resources.Resources.AttachmentAdd32
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        ButtonTool20.SharedPropsInternal.Caption = "Attach File"
        Appearance21.Image = My.Resources.Resources.AttachmentShow32
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        ButtonTool21.SharedPropsInternal.Caption = "Show Attachment(s)"
        Appearance22.Image = My.Resources.Resources.AttachmentAddClipboard32
        ButtonTool26.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        ButtonTool26.SharedPropsInternal.Caption = "Attach Clipboard"
        Appearance24.Image = My.Resources.Resources.Attachment32
        ButtonTool27.SharedPropsInternal.AppearancesLarge.Appearance = Appearance24
        ButtonTool27.SharedPropsInternal.Caption = "Open Attachment"
        Appearance23.Image = My.Resources.Resources.AttachmentDelete32
        ButtonTool28.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        ButtonTool28.SharedPropsInternal.Caption = "Remove Attachment"
        ButtonTool24.SharedPropsInternal.Caption = "Collapse Detail"
        ButtonTool29.SharedPropsInternal.Caption = "Scan Document"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool7, PopupMenuTool1, ButtonTool20, ButtonTool21, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool24, ButtonTool29})
        '
        'bsContactActivity
        '
        Me.bsContactActivity.DataSource = GetType(Tortenix.DataObject.Models.tblContactActivity)
        '
        'TortenixContactDocument
        '
        Me.Controls.Add(Me.TortenixContactActivity_Fill_Panel)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom)
        Me.Name = "TortenixContactDocument"
        Me.Size = New System.Drawing.Size(628, 360)
        Me.TortenixContactActivity_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.lvContactDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactActivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixContactActivity_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents lvAttachments As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bsContactActivity As System.Windows.Forms.BindingSource
    Friend WithEvents lvContactDocument As Infragistics.Win.UltraWinListView.UltraListView

End Class
