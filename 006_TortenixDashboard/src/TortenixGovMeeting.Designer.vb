<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixGovMeeting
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Meeting")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Meeting")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovMeeting")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovMeeting")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewGovMeeting")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveGovMeeting")
        Me.dgGovMeetings = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsGovMeetings = New System.Windows.Forms.BindingSource(Me.components)
        Me.ddSchool = New Infragistics.Win.UltraWinGrid.UltraDropDown()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.dgGovMeetings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsGovMeetings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgGovMeetings
        '
        Me.dgGovMeetings.DataSource = Me.bsGovMeetings
        Me.dgGovMeetings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGovMeetings.Location = New System.Drawing.Point(0, 0)
        Me.dgGovMeetings.Name = "dgGovMeetings"
        Me.dgGovMeetings.Size = New System.Drawing.Size(931, 407)
        Me.dgGovMeetings.TabIndex = 0
        '
        'bsGovMeetings
        '
        Me.bsGovMeetings.DataSource = GetType(Tortenix.DataObject.Models.tblGovMeeting)
        '
        'ddSchool
        '
        Me.ddSchool.Name = "ddSchool"
        Me.ddSchool.Visible = False
        '
        'tbManager
        '
        Me.tbManager.DockWithinContainer = Me
        RibbonTab1.Caption = "Meetings"
        RibbonGroup1.Caption = "Meeting"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        ButtonTool3.SharedPropsInternal.Caption = "New Meeting"
        ButtonTool4.SharedPropsInternal.Caption = "Remove Meeting"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'TortenixGovMeeting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgGovMeetings)
        Me.Controls.Add(Me.ddSchool)
        Me.Name = "TortenixGovMeeting"
        Me.Size = New System.Drawing.Size(931, 407)
        CType(Me.dgGovMeetings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsGovMeetings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgGovMeetings As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsGovMeetings As System.Windows.Forms.BindingSource
    Friend WithEvents ddSchool As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

End Class
