<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContactProfileDefaults
    Inherits Tortenix.Dashboard.frmSingleBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Use the add and remove buttons to allocate document types", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPublishProfileTeacher = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPublishProfileSchool = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPublishProfilePayer = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPublishProfilePupil = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixPublishProfileParent = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(920, 557)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixPublishProfileTeacher)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(916, 531)
        '
        'TortenixPublishProfileTeacher
        '
        Me.TortenixPublishProfileTeacher.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPublishProfileTeacher.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPublishProfileTeacher.Name = "TortenixPublishProfileTeacher"
        Me.TortenixPublishProfileTeacher.Size = New System.Drawing.Size(916, 531)
        Me.TortenixPublishProfileTeacher.TabIndex = 0
        UltraToolTipInfo1.ToolTipText = "Use the add and remove buttons to allocate document types"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixPublishProfileTeacher, UltraToolTipInfo1)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixPublishProfileSchool)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(916, 531)
        '
        'TortenixPublishProfileSchool
        '
        Me.TortenixPublishProfileSchool.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPublishProfileSchool.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPublishProfileSchool.Name = "TortenixPublishProfileSchool"
        Me.TortenixPublishProfileSchool.Size = New System.Drawing.Size(916, 531)
        Me.TortenixPublishProfileSchool.TabIndex = 1
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixPublishProfilePayer)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(916, 531)
        '
        'TortenixPublishProfilePayer
        '
        Me.TortenixPublishProfilePayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPublishProfilePayer.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPublishProfilePayer.Name = "TortenixPublishProfilePayer"
        Me.TortenixPublishProfilePayer.Size = New System.Drawing.Size(916, 531)
        Me.TortenixPublishProfilePayer.TabIndex = 1
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.TortenixPublishProfilePupil)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(916, 531)
        '
        'TortenixPublishProfilePupil
        '
        Me.TortenixPublishProfilePupil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPublishProfilePupil.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPublishProfilePupil.Name = "TortenixPublishProfilePupil"
        Me.TortenixPublishProfilePupil.Size = New System.Drawing.Size(916, 531)
        Me.TortenixPublishProfilePupil.TabIndex = 1
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TortenixPublishProfileParent)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(916, 531)
        '
        'TortenixPublishProfileParent
        '
        Me.TortenixPublishProfileParent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixPublishProfileParent.Location = New System.Drawing.Point(0, 0)
        Me.TortenixPublishProfileParent.Name = "TortenixPublishProfileParent"
        Me.TortenixPublishProfileParent.Size = New System.Drawing.Size(916, 531)
        Me.TortenixPublishProfileParent.TabIndex = 0
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraTabControl1)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(920, 557)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 3
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(920, 557)
        Me.UltraTabControl1.TabIndex = 0
        UltraTab1.Key = "Teachers"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Teachers"
        UltraTab2.Key = "Schools"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Schools"
        UltraTab3.Key = "Payers"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Payers"
        UltraTab4.Key = "Pupils"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Pupils"
        UltraTab5.Key = "Parents"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Parents"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(916, 531)
        '
        'frmContactProfileDefaults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 746)
        Me.Name = "frmContactProfileDefaults"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Contact Profile Defaults"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As Panel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixPublishProfileTeacher As TortenixContactPublishProfile
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixPublishProfileSchool As TortenixContactPublishProfile
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixPublishProfilePayer As TortenixContactPublishProfile
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixPublishProfilePupil As TortenixContactPublishProfile
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixPublishProfileParent As TortenixContactPublishProfile
End Class
