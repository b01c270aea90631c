<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixGovDisclosureDoc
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("DisclosureDocuments")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("DisclosureDoc")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewDisclosureDoc")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveDisclosureDoc")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewDisclosureDoc")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveDisclosureDoc")
        Me.dgGovDisclosureDocs = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGovDisclosureDocs = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddGovDisclosureDocType = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgGovDisclosureDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGovDisclosureDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgGovDisclosureDocs
        '
        Me.dgGovDisclosureDocs.DataSource = Me.bsGovDisclosureDocs
        Me.dgGovDisclosureDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGovDisclosureDocs.Location = New System.Drawing.Point(0, 0)
        Me.dgGovDisclosureDocs.Name = "dgGovDisclosureDocs"
        Me.dgGovDisclosureDocs.Size = New System.Drawing.Size(931, 407)
        Me.dgGovDisclosureDocs.TabIndex = 0
        '
        'bsGovDisclosureDocs
        '
        Me.bsGovDisclosureDocs.DataSource = GetType(Tortenix.DataObject.Models.tblGovDisclosureDoc)
        '
        'ddGovDisclosureDocType
        '
        Me.ddGovDisclosureDocType.Name = "ddGovDisclosureDocType"
        Me.ddGovDisclosureDocType.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Disclosure Documents"
        RibbonGroup1.Caption = "Disclosure Document"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Document"
        ButtonTool4.SharedPropsInternal.Caption = "Remove Document"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'TortenixGovDisclosureDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgGovDisclosureDocs)
        Me.Controls.Add(Me.ddGovDisclosureDocType)
        Me.Name = "TortenixGovDisclosureDoc"
        Me.Size = New System.Drawing.Size(931, 407)
        CType(Me.dgGovDisclosureDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGovDisclosureDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgGovDisclosureDocs As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsGovDisclosureDocs As System.Windows.Forms.BindingSource
    Friend WithEvents ddGovDisclosureDocType As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
