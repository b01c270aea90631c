<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixDebtorBillingAdjustment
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("BillingAdjustment")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Adjustment")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete")
        Me.dgAdjustments = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsAdjustments = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddBillingPeriod = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.ddFunding = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.ddLedgerCode = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.ddDepartment = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAdjustments
        '
        Me.dgAdjustments.DataSource = Me.bsAdjustments
        Me.dgAdjustments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAdjustments.Location = New System.Drawing.Point(0, 0)
        Me.dgAdjustments.Name = "dgAdjustments"
        Me.dgAdjustments.Size = New System.Drawing.Size(931, 407)
        Me.dgAdjustments.TabIndex = 0
        '
        'bsAdjustments
        '
        Me.bsAdjustments.DataSource = GetType(Tortenix.DataObject.Models.tblDebtorBillingAdjustment)
        '
        'ddBillingPeriod
        '
        Me.ddBillingPeriod.Name = "ddBillingPeriod"
        Me.ddBillingPeriod.Visible = False
        '
        'ddFunding
        '
        Me.ddFunding.Name = "ddFunding"
        Me.ddFunding.Visible = False
        '
        'ddLedgerCode
        '
        Me.ddLedgerCode.Name = "ddLedgerCode"
        Me.ddLedgerCode.Visible = False
        '
        'ddDepartment
        '
        Me.ddDepartment.Name = "ddDepartment"
        Me.ddDepartment.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Billing Adjustment"
        RibbonGroup1.Caption = "Adjustment"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Adjustment"
        ButtonTool4.SharedPropsInternal.Caption = "Delete Adjustment"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'TortenixDebtorBillingAdjustment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgAdjustments)
        Me.Controls.Add(Me.ddBillingPeriod)
        Me.Controls.Add(Me.ddFunding)
        Me.Controls.Add(Me.ddLedgerCode)
        Me.Controls.Add(Me.ddDepartment)
        Me.Name = "TortenixDebtorBillingAdjustment"
        Me.Size = New System.Drawing.Size(931, 407)
        CType(Me.dgAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgAdjustments As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsAdjustments As System.Windows.Forms.BindingSource
    Friend WithEvents ddBillingPeriod As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents ddFunding As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents ddLedgerCode As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents ddDepartment As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
