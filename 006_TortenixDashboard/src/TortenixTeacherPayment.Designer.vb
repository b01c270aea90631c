<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixTeacherPayment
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("TeacherPayment")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Payment")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewPayment")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayment")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewPayment")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemovePayment")
        Me.dgTeacherPayments = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsTeacherPayments = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddLedgerCode = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgTeacherPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTeacherPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ddLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgTeacherPayments
        '
        Me.dgTeacherPayments.DataSource = Me.bsTeacherPayments
        Me.dgTeacherPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTeacherPayments.Location = New System.Drawing.Point(0, 0)
        Me.dgTeacherPayments.Name = "dgTeacherPayments"
        Me.dgTeacherPayments.Size = New System.Drawing.Size(875, 401)
        Me.dgTeacherPayments.TabIndex = 0
        '
        'bsTeacherPayments
        '
        Me.bsTeacherPayments.DataSource = GetType(Tortenix.DataObject.Models.tblTeacherPayment)
        '
        'ddLedgerCode
        '
        Me.ddLedgerCode.Name = "ddLedgerCode"
        Me.ddLedgerCode.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Payments"
        RibbonGroup1.Caption = "Payment"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Payment"
        ButtonTool4.SharedPropsInternal.Caption = "Remove Payment"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'TortenixTeacherPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgTeacherPayments)
        Me.Controls.Add(Me.ddLedgerCode)
        Me.Name = "TortenixTeacherPayment"
        Me.Size = New System.Drawing.Size(875, 401)
        CType(Me.dgTeacherPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTeacherPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgTeacherPayments As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsTeacherPayments As System.Windows.Forms.BindingSource
    Friend WithEvents ddLedgerCode As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
