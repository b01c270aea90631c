<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPreferences
    Inherits Tortenix.Dashboard.frmConfirmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lstStyles = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoHideSoftwareUpdate = New System.Windows.Forms.RadioButton()
        Me.rdoShowSoftwareUpdate = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkCheckSpellingOnNotesLeave = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.lstStyles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.chkCheckSpellingOnNotesLeave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(4, 158)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(818, 399)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.lstStyles)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(814, 373)
        '
        'lstStyles
        '
        Me.lstStyles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstStyles.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.lstStyles.Location = New System.Drawing.Point(19, 20)
        Me.lstStyles.Name = "lstStyles"
        Me.lstStyles.Size = New System.Drawing.Size(776, 336)
        Me.lstStyles.TabIndex = 0
        Me.lstStyles.Text = "lstStyles"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.UltraGroupBox3)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(814, 373)
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.rdoHideSoftwareUpdate)
        Me.UltraGroupBox3.Controls.Add(Me.rdoShowSoftwareUpdate)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(25, 18)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(200, 77)
        Me.UltraGroupBox3.TabIndex = 6
        Me.UltraGroupBox3.Text = "Software Update Settings"
        '
        'rdoHideSoftwareUpdate
        '
        Me.rdoHideSoftwareUpdate.AutoSize = True
        Me.rdoHideSoftwareUpdate.Checked = True
        Me.rdoHideSoftwareUpdate.Location = New System.Drawing.Point(6, 44)
        Me.rdoHideSoftwareUpdate.Name = "rdoHideSoftwareUpdate"
        Me.rdoHideSoftwareUpdate.Size = New System.Drawing.Size(176, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoHideSoftwareUpdate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoHideSoftwareUpdate.TabIndex = 6
        Me.rdoHideSoftwareUpdate.TabStop = True
        Me.rdoHideSoftwareUpdate.Text = "Hide Software Update Message"
        Me.rdoHideSoftwareUpdate.UseVisualStyleBackColor = True
        '
        'rdoShowSoftwareUpdate
        '
        Me.rdoShowSoftwareUpdate.AutoSize = True
        Me.rdoShowSoftwareUpdate.Location = New System.Drawing.Point(6, 21)
        Me.rdoShowSoftwareUpdate.Name = "rdoShowSoftwareUpdate"
        Me.rdoShowSoftwareUpdate.Size = New System.Drawing.Size(181, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoShowSoftwareUpdate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoShowSoftwareUpdate.TabIndex = 5
        Me.rdoShowSoftwareUpdate.Text = "Show Software Update Message"
        Me.rdoShowSoftwareUpdate.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.chkCheckSpellingOnNotesLeave)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(814, 373)
        '
        'chkCheckSpellingOnNotesLeave
        '
        Me.chkCheckSpellingOnNotesLeave.Location = New System.Drawing.Point(25, 37)
        Me.chkCheckSpellingOnNotesLeave.Name = "chkCheckSpellingOnNotesLeave"
        Me.chkCheckSpellingOnNotesLeave.Size = New System.Drawing.Size(507, 20)
        Me.chkCheckSpellingOnNotesLeave.TabIndex = 0
        Me.chkCheckSpellingOnNotesLeave.Text = "Automatically check for spelling after leaving a notes input box."
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(4, 158)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(818, 399)
        Me.UltraTabControl1.TabIndex = 6
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Style"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        UltraTab2.Text = "Software Update"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        UltraTab3.Text = "Operation"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(814, 373)
        '
        'BackgroundWorker1
        '
        '
        'frmPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 580)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Name = "frmPreferences"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Preferences"
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.Controls.SetChildIndex(Me.UltraTabControl1, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.lstStyles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.chkCheckSpellingOnNotesLeave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstStyles As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoHideSoftwareUpdate As RadioButton
    Friend WithEvents rdoShowSoftwareUpdate As RadioButton
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkCheckSpellingOnNotesLeave As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
