<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportComment
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblCommentText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCommentText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblReportCommentCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxReportCommentCategory As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the comment.", Infragistics.Win.ToolTipImage.[Default], "Report Comments", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the category.", Infragistics.Win.ToolTipImage.[Default], "Report Comments", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblCommentText = New Infragistics.Win.Misc.UltraLabel
        Me.txtCommentText = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblReportCommentCategory = New Infragistics.Win.Misc.UltraLabel
        Me.cbxReportCommentCategory = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommentText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxReportCommentCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCommentText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCommentText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblReportCommentCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxReportCommentCategory)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 151)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Report Comment"
        '
        'lblCommentText
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblCommentText.Appearance = Appearance1
        Me.lblCommentText.Location = New System.Drawing.Point(9, 35)
        Me.lblCommentText.Name = "lblCommentText"
        Me.lblCommentText.Size = New System.Drawing.Size(140, 23)
        Me.lblCommentText.TabIndex = 10
        Me.lblCommentText.Text = "Comment:"
        '
        'txtCommentText
        '
        Me.txtCommentText.Location = New System.Drawing.Point(155, 35)
        Me.txtCommentText.MaxLength = 4000
        Me.txtCommentText.Multiline = True
        Me.txtCommentText.Size = New System.Drawing.Size(420, 63)
        Me.txtCommentText.Name = "txtCommentText"
        Me.txtCommentText.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the comment."
        UltraToolTipInfo1.ToolTipTitle = "Report Comments"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCommentText, UltraToolTipInfo1)
        '
        'lblReportCommentCategory
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblReportCommentCategory.Appearance = Appearance2
        Me.lblReportCommentCategory.Location = New System.Drawing.Point(9, 104)
        Me.lblReportCommentCategory.Name = "lblReportCommentCategory"
        Me.lblReportCommentCategory.Size = New System.Drawing.Size(140, 23)
        Me.lblReportCommentCategory.TabIndex = 12
        Me.lblReportCommentCategory.Text = "Category:"
        '
        'cbxReportCommentCategory
        '
        Me.cbxReportCommentCategory.Location = New System.Drawing.Point(155, 104)
        Me.cbxReportCommentCategory.LimitToList = True
        Me.cbxReportCommentCategory.Size = New System.Drawing.Size(211, 21)
        Me.cbxReportCommentCategory.Name = "cbxReportCommentCategory"
        Me.cbxReportCommentCategory.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the category."
        UltraToolTipInfo2.ToolTipTitle = "Report Comments"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxReportCommentCategory, UltraToolTipInfo2)
        '
        'frmReportComment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 341)
        Me.Name = "frmReportComment"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Report Comments"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommentText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxReportCommentCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
