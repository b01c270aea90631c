<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupBatchFinish
    Inherits frmEditBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblLeaveReason = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFinishDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFinishDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblStartBefore = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpMembersStartingBefore = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbxLeaveReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFinishDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpMembersStartingBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLeaveReason)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpMembersStartingBefore)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblStartBefore)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFinishDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFinishDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLeaveReason)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(8, 158)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(715, 286)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.lblLeaveReason, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.lblFinishDate, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.dtpFinishDate, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.lblStartBefore, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.dtpMembersStartingBefore, 0)
        Me.frmBase_Fill_Panel.Controls.SetChildIndex(Me.cbxLeaveReason, 0)
        '
        'lblLeaveReason
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblLeaveReason.Appearance = Appearance1
        Me.lblLeaveReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblLeaveReason.Location = New System.Drawing.Point(50, 93)
        Me.lblLeaveReason.Name = "lblLeaveReason"
        Me.lblLeaveReason.Size = New System.Drawing.Size(143, 16)
        Me.lblLeaveReason.TabIndex = 3
        Me.lblLeaveReason.Text = "Leave Reason:"
        '
        'lblFinishDate
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblFinishDate.Appearance = Appearance2
        Me.lblFinishDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblFinishDate.Location = New System.Drawing.Point(50, 65)
        Me.lblFinishDate.Name = "lblFinishDate"
        Me.lblFinishDate.Size = New System.Drawing.Size(143, 16)
        Me.lblFinishDate.TabIndex = 4
        Me.lblFinishDate.Text = "Finish Date:"
        '
        'dtpFinishDate
        '
        Me.dtpFinishDate.Location = New System.Drawing.Point(199, 65)
        Me.dtpFinishDate.Name = "dtpFinishDate"
        Me.dtpFinishDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpFinishDate.TabIndex = 5
        '
        'lblStartBefore
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblStartBefore.Appearance = Appearance3
        Me.lblStartBefore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblStartBefore.Location = New System.Drawing.Point(50, 120)
        Me.lblStartBefore.Name = "lblStartBefore"
        Me.lblStartBefore.Size = New System.Drawing.Size(143, 16)
        Me.lblStartBefore.TabIndex = 6
        Me.lblStartBefore.Text = "Members Starting Before:"
        '
        'dtpMembersStartingBefore
        '
        Me.dtpMembersStartingBefore.Location = New System.Drawing.Point(199, 120)
        Me.dtpMembersStartingBefore.Name = "dtpMembersStartingBefore"
        Me.dtpMembersStartingBefore.Size = New System.Drawing.Size(88, 21)
        Me.dtpMembersStartingBefore.TabIndex = 7
        '
        'cbxLeaveReason
        '
        Me.cbxLeaveReason.CheckedListSettings.CheckStateMember = ""
        Me.cbxLeaveReason.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxLeaveReason.Location = New System.Drawing.Point(199, 93)
        Me.cbxLeaveReason.Name = "cbxLeaveReason"
        Me.cbxLeaveReason.Size = New System.Drawing.Size(264, 22)
        Me.cbxLeaveReason.TabIndex = 8
        '
        'frmBatchGroupFinish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 452)
        Me.Name = "frmBatchGroupFinish"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Batch Group Finish"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFinishDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpMembersStartingBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLeaveReason, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblFinishDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLeaveReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLeaveReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtpMembersStartingBefore As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblStartBefore As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFinishDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
