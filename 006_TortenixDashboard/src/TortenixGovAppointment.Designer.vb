<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixGovAppointment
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Appointment")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("App")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Show")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovApp")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovApp")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllGovApps")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentGovApps")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowFinishedGovApps")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovApp")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovApp")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllGovApps")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentGovApps")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowFinishedGovApps")
        Me.dgGovApps = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGovApps = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddGovType = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.ddGovFinishReason = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.ddGovernor = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.ddSchool = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgGovApps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGovApps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgGovApps
        '
        Me.dgGovApps.DataSource = Me.bsGovApps
        Me.dgGovApps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGovApps.Location = New System.Drawing.Point(0, 0)
        Me.dgGovApps.Name = "dgGovApps"
        Me.dgGovApps.Size = New System.Drawing.Size(931, 407)
        Me.dgGovApps.TabIndex = 0
        '
        'bsGovApps
        '
        Me.bsGovApps.DataSource = GetType(Tortenix.DataObject.Models.tblGovAppointment)
        '
        'ddGovType, ddGovFinishReason, ddGovernor, ddSchool
        '
        Me.ddGovType.Name = "ddGovType"
        Me.ddGovType.Visible = False
        Me.ddGovFinishReason.Name = "ddGovFinishReason"
        Me.ddGovFinishReason.Visible = False
        Me.ddGovernor.Name = "ddGovernor"
        Me.ddGovernor.Visible = False
        Me.ddSchool.Name = "ddSchool"
        Me.ddSchool.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Appointment"
        RibbonGroup1.Caption = "Appointment"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonGroup2.Caption = "Show"
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool6.SharedPropsInternal.Caption = "New Appointment"
        ButtonTool7.SharedPropsInternal.Caption = "Remove Appointment"
        ButtonTool8.SharedPropsInternal.Caption = "Show All Governor Appointments"
        ButtonTool9.SharedPropsInternal.Caption = "Show Current Governor Appointments"
        ButtonTool10.SharedPropsInternal.Caption = "Show Finished Governor Appointments"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10})
        '
        'TortenixGovAppointment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgGovApps)
        Me.Controls.Add(Me.ddGovType)
        Me.Controls.Add(Me.ddGovFinishReason)
        Me.Controls.Add(Me.ddGovernor)
        Me.Controls.Add(Me.ddSchool)
        Me.Name = "TortenixGovAppointment"
        Me.Size = New System.Drawing.Size(931, 407)
        CType(Me.dgGovApps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGovApps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgGovApps As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsGovApps As System.Windows.Forms.BindingSource
    Friend WithEvents ddGovType As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents ddGovFinishReason As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents ddGovernor As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents ddSchool As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
