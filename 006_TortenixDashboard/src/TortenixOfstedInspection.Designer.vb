<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixOfstedInspection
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Ofsted")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Ofsted")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOfstedInspection")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOfstedInspection")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewOfstedInspection")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveOfstedInspection")
        Me.dgOfstedInspections = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsOfstedInspections = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddOfstedGrade = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgOfstedInspections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOfstedInspections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgOfstedInspections
        '
        Me.dgOfstedInspections.DataSource = Me.bsOfstedInspections
        Me.dgOfstedInspections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOfstedInspections.Location = New System.Drawing.Point(0, 0)
        Me.dgOfstedInspections.Name = "dgOfstedInspections"
        Me.dgOfstedInspections.Size = New System.Drawing.Size(931, 407)
        Me.dgOfstedInspections.TabIndex = 0
        '
        'bsOfstedInspections
        '
        Me.bsOfstedInspections.DataSource = GetType(Tortenix.DataObject.Models.tblOfstedInspection)
        '
        'ddOfstedGrade
        '
        Me.ddOfstedGrade.Name = "ddOfstedGrade"
        Me.ddOfstedGrade.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Ofsted"
        RibbonGroup1.Caption = "Ofsted Inspection"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Inspection"
        ButtonTool4.SharedPropsInternal.Caption = "Remove Inspection"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'TortenixOfstedInspection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgOfstedInspections)
        Me.Controls.Add(Me.ddOfstedGrade)
        Me.Name = "TortenixOfstedInspection"
        Me.Size = New System.Drawing.Size(931, 407)
        CType(Me.dgOfstedInspections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOfstedInspections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgOfstedInspections As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsOfstedInspections As System.Windows.Forms.BindingSource
    Friend WithEvents ddOfstedGrade As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
