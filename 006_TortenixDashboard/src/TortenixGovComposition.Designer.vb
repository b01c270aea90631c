<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixGovComposition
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Composition")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Composition")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovComp")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovComp")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovComp")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovComp")
        Me.dgGovComps = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGovComps = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddGovType = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgGovComps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGovComps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgGovComps
        '
        Me.dgGovComps.DataSource = Me.bsGovComps
        Me.dgGovComps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGovComps.Location = New System.Drawing.Point(0, 0)
        Me.dgGovComps.Name = "dgGovComps"
        Me.dgGovComps.Size = New System.Drawing.Size(931, 407)
        Me.dgGovComps.TabIndex = 0
        '
        'bsGovComps
        '
        Me.bsGovComps.DataSource = GetType(Tortenix.DataObject.Models.tblGovComposition)
        '
        'ddGovType
        '
        Me.ddGovType.Name = "ddGovType"
        Me.ddGovType.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Composition"
        RibbonGroup1.Caption = "Composition"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Composition"
        ButtonTool4.SharedPropsInternal.Caption = "Remove Composition"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'TortenixGovComposition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgGovComps)
        Me.Controls.Add(Me.ddGovType)
        Me.Name = "TortenixGovComposition"
        Me.Size = New System.Drawing.Size(931, 407)
        CType(Me.dgGovComps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGovComps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgGovComps As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsGovComps As System.Windows.Forms.BindingSource
    Friend WithEvents ddGovType As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
