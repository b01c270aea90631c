<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserGroup
    Inherits frmRecordCardBase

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbxAccessRightsSettings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents gbxAccessRights As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnRemoveAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgAllocated As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents txtUserGroupDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgAvailable As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dgAllocatedExecute As Infragistics.Win.UltraWinGrid.UltraGrid
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblUserGroupRight", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Allocated")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserGroup")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FunctionKey")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReadAccess")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WriteAccess")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ExecuteAccess")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserGroupRight")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUserGroup")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FunctionDsc", 0)
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Add the selected function to this User Group", Infragistics.Win.ToolTipImage.[Default], "Add", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Remove the selected function from this User Group", Infragistics.Win.ToolTipImage.[Default], "Remove", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FunctionKey")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FunctionKeyDsc")
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Remove All functions from this User Group", Infragistics.Win.ToolTipImage.[Default], "Remove All", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Add All functions to this User Group", Infragistics.Win.ToolTipImage.[Default], "Add All", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "User Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "User Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblUserGroupRight", -1)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Allocated")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserGroup")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FunctionKey")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReadAccess")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WriteAccess")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ExecuteAccess")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserGroupRight")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUserGroup")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FunctionDsc", 0)
        Me.gbxAccessRightsSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dgAllocated = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsAllocated = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.gbxAccessRights = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dgAvailable = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.txtUserGroupDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.dgAllocatedExecute = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsAllocatedExecute = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxAccessRightsSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAccessRightsSettings.SuspendLayout()
        CType(Me.dgAllocated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAllocated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxAccessRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAccessRights.SuspendLayout()
        CType(Me.dgAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserGroupDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgAllocatedExecute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAllocatedExecute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.AutoSize = True
        Me.frmBase_Fill_Panel.Controls.Add(Me.GroupBox1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxAccessRightsSettings)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnAddAll)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnRemoveAll)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtUserGroupDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnRemove)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnAdd)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxAccessRights)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(4, 160)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1007, 502)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'gbxAccessRightsSettings
        '
        Me.gbxAccessRightsSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxAccessRightsSettings.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxAccessRightsSettings.Controls.Add(Me.dgAllocated)
        Me.gbxAccessRightsSettings.Location = New System.Drawing.Point(375, 45)
        Me.gbxAccessRightsSettings.Name = "gbxAccessRightsSettings"
        Me.gbxAccessRightsSettings.Size = New System.Drawing.Size(401, 436)
        Me.gbxAccessRightsSettings.TabIndex = 8
        Me.gbxAccessRightsSettings.Text = "Allocated Read/Write Functions"
        '
        'dgAllocated
        '
        Me.dgAllocated.DataSource = Me.bsAllocated
        Me.dgAllocated.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 8
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 6
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 9
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn10.Header.Caption = "Function"
        UltraGridColumn10.Header.VisiblePosition = 2
        UltraGridColumn10.Width = 159
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10})
        Me.dgAllocated.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgAllocated.DisplayLayout.MaxBandDepth = 1
        Me.dgAllocated.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgAllocated.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocated.Location = New System.Drawing.Point(3, 16)
        Me.dgAllocated.Name = "dgAllocated"
        Me.dgAllocated.Size = New System.Drawing.Size(395, 417)
        Me.dgAllocated.TabIndex = 0
        Me.dgAllocated.TabStop = False
        '
        'bsAllocated
        '
        Me.bsAllocated.AllowNew = True
        Me.bsAllocated.DataSource = GetType(Tortenix.DataObject.Models.tblUserGroupRight)
        '
        'btnAdd
        '
        Me.btnAdd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAdd.Location = New System.Drawing.Point(273, 170)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(96, 24)
        Me.btnAdd.TabIndex = 15
        Me.btnAdd.Text = "Add >"
        UltraToolTipInfo1.ToolTipText = "Add the selected function to this User Group"
        UltraToolTipInfo1.ToolTipTitle = "Add"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnAdd, UltraToolTipInfo1)
        '
        'btnRemove
        '
        Me.btnRemove.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRemove.Location = New System.Drawing.Point(273, 202)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(96, 24)
        Me.btnRemove.TabIndex = 20
        Me.btnRemove.Text = "< Remove"
        UltraToolTipInfo2.ToolTipText = "Remove the selected function from this User Group"
        UltraToolTipInfo2.ToolTipTitle = "Remove"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnRemove, UltraToolTipInfo2)
        '
        'gbxAccessRights
        '
        Me.gbxAccessRights.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxAccessRights.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxAccessRights.Controls.Add(Me.dgAvailable)
        Me.gbxAccessRights.Location = New System.Drawing.Point(6, 45)
        Me.gbxAccessRights.Name = "gbxAccessRights"
        Me.gbxAccessRights.Size = New System.Drawing.Size(261, 436)
        Me.gbxAccessRights.TabIndex = 0
        Me.gbxAccessRights.Text = "Available Functions"
        '
        'dgAvailable
        '
        Me.dgAvailable.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn30.Header.VisiblePosition = 0
        UltraGridColumn31.Header.VisiblePosition = 1
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn30, UltraGridColumn31})
        UltraGridBand4.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgAvailable.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgAvailable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAvailable.Location = New System.Drawing.Point(3, 16)
        Me.dgAvailable.Name = "dgAvailable"
        Me.dgAvailable.Size = New System.Drawing.Size(255, 417)
        Me.dgAvailable.TabIndex = 0
        Me.dgAvailable.TabStop = False
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRemoveAll.Location = New System.Drawing.Point(273, 234)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(96, 24)
        Me.btnRemoveAll.TabIndex = 25
        Me.btnRemoveAll.Text = "<< Remove All"
        UltraToolTipInfo3.ToolTipText = "Remove All functions from this User Group"
        UltraToolTipInfo3.ToolTipTitle = "Remove All"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnRemoveAll, UltraToolTipInfo3)
        '
        'btnAddAll
        '
        Me.btnAddAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAddAll.Location = New System.Drawing.Point(273, 138)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(96, 24)
        Me.btnAddAll.TabIndex = 10
        Me.btnAddAll.Text = "Add All >>"
        UltraToolTipInfo4.ToolTipText = "Add All functions to this User Group"
        UltraToolTipInfo4.ToolTipTitle = "Add All"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnAddAll, UltraToolTipInfo4)
        '
        'txtUserGroupDsc
        '
        Me.txtUserGroupDsc.Location = New System.Drawing.Point(83, 14)
        Me.txtUserGroupDsc.MaxLength = 50
        Me.txtUserGroupDsc.Name = "txtUserGroupDsc"
        Me.txtUserGroupDsc.Size = New System.Drawing.Size(230, 21)
        Me.txtUserGroupDsc.TabIndex = 5
        UltraToolTipInfo5.ToolTipTextFormatted = "Enter the Name of the&edsp;<br/>User Group<br/>"
        UltraToolTipInfo5.ToolTipTitle = "User Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUserGroupDsc, UltraToolTipInfo5)
        '
        'Label1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance2
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(-6, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "User Group:"
        UltraToolTipInfo6.ToolTipTextFormatted = "Enter the Name of the&edsp;<br/>User Group<br/>"
        UltraToolTipInfo6.ToolTipTitle = "User Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo6)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.dgAllocatedExecute)
        Me.GroupBox1.Location = New System.Drawing.Point(782, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(209, 436)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Allocated Execute Functions"
        '
        'dgAllocatedExecute
        '
        Me.dgAllocatedExecute.DataSource = Me.bsAllocatedExecute
        Me.dgAllocatedExecute.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn11.Header.VisiblePosition = 0
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 6
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 3
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.Caption = "Execute"
        UltraGridColumn16.Header.VisiblePosition = 5
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 7
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.Header.VisiblePosition = 8
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 9
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.Caption = "Function"
        UltraGridColumn20.Header.VisiblePosition = 1
        UltraGridColumn20.Width = 150
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20})
        UltraGridBand2.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgAllocatedExecute.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgAllocatedExecute.DisplayLayout.MaxBandDepth = 1
        Me.dgAllocatedExecute.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgAllocatedExecute.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocatedExecute.Location = New System.Drawing.Point(3, 16)
        Me.dgAllocatedExecute.Name = "dgAllocatedExecute"
        Me.dgAllocatedExecute.Size = New System.Drawing.Size(203, 417)
        Me.dgAllocatedExecute.TabIndex = 0
        Me.dgAllocatedExecute.TabStop = False
        '
        'bsAllocatedExecute
        '
        Me.bsAllocatedExecute.AllowNew = True
        Me.bsAllocatedExecute.DataSource = GetType(Tortenix.DataObject.Models.tblUserGroupRight)
        '
        'frmUserGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1015, 692)
        Me.Name = "frmUserGroup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Maintain User Groups"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxAccessRightsSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAccessRightsSettings.ResumeLayout(False)
        CType(Me.dgAllocated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAllocated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxAccessRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAccessRights.ResumeLayout(False)
        CType(Me.dgAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserGroupDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgAllocatedExecute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAllocatedExecute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bsAllocatedExecute As System.Windows.Forms.BindingSource
    Friend WithEvents bsAllocated As System.Windows.Forms.BindingSource

End Class
