<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceAssignmentDateReplacement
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Find Payer...", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpReplaced = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkReplaced = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkReturnDue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpReturnDue = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.btnOrigResource = New Infragistics.Win.Misc.UltraButton()
        Me.txtOrigResourceDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtOrigResourceType = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnReplacementResource = New Infragistics.Win.Misc.UltraButton()
        Me.txtReplacementResourceDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtReplacementResourceType = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReplaced, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReplaced, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReturnDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReturnDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrigResourceDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrigResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplacementResourceDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplacementResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnReplacementResource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtReplacementResourceDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtReplacementResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnOrigResource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOrigResourceDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtOrigResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkReturnDue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpReturnDue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkReplaced)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpReplaced)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(454, 258)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpReplaced
        '
        Me.dtpReplaced.Location = New System.Drawing.Point(249, 187)
        Me.dtpReplaced.Name = "dtpReplaced"
        Me.dtpReplaced.Size = New System.Drawing.Size(90, 21)
        Me.dtpReplaced.TabIndex = 1
        '
        'chkReplaced
        '
        Me.chkReplaced.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReplaced.Checked = True
        Me.chkReplaced.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReplaced.Location = New System.Drawing.Point(120, 187)
        Me.chkReplaced.Name = "chkReplaced"
        Me.chkReplaced.Size = New System.Drawing.Size(111, 20)
        Me.chkReplaced.TabIndex = 2
        Me.chkReplaced.Text = "Date Replaced:"
        '
        'chkReturnDue
        '
        Me.chkReturnDue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReturnDue.Location = New System.Drawing.Point(120, 214)
        Me.chkReturnDue.Name = "chkReturnDue"
        Me.chkReturnDue.Size = New System.Drawing.Size(111, 20)
        Me.chkReturnDue.TabIndex = 4
        Me.chkReturnDue.Text = "Date Return Due:"
        '
        'dtpReturnDue
        '
        Me.dtpReturnDue.Location = New System.Drawing.Point(249, 214)
        Me.dtpReturnDue.Name = "dtpReturnDue"
        Me.dtpReturnDue.Size = New System.Drawing.Size(90, 21)
        Me.dtpReturnDue.TabIndex = 3
        Me.dtpReturnDue.Visible = False
        '
        'btnOrigResource
        '
        Me.btnOrigResource.Enabled = False
        Me.btnOrigResource.Location = New System.Drawing.Point(25, 28)
        Me.btnOrigResource.Name = "btnOrigResource"
        Me.btnOrigResource.Size = New System.Drawing.Size(183, 23)
        Me.btnOrigResource.TabIndex = 27
        Me.btnOrigResource.Text = "Original Resource"
        UltraToolTipInfo1.ToolTipTextFormatted = "Click this button to<br/>open the payer<br/>search window.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnOrigResource, UltraToolTipInfo1)
        '
        'txtOrigResourceDetail
        '
        Appearance2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOrigResourceDetail.Appearance = Appearance2
        Me.txtOrigResourceDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOrigResourceDetail.Location = New System.Drawing.Point(25, 72)
        Me.txtOrigResourceDetail.Multiline = True
        Me.txtOrigResourceDetail.Name = "txtOrigResourceDetail"
        Me.txtOrigResourceDetail.ReadOnly = True
        Me.txtOrigResourceDetail.Size = New System.Drawing.Size(184, 96)
        Me.txtOrigResourceDetail.TabIndex = 26
        Me.txtOrigResourceDetail.TabStop = False
        UltraToolTipInfo2.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo2.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrigResourceDetail, UltraToolTipInfo2)
        '
        'txtOrigResourceType
        '
        Appearance1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOrigResourceType.Appearance = Appearance1
        Me.txtOrigResourceType.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOrigResourceType.Location = New System.Drawing.Point(25, 51)
        Me.txtOrigResourceType.Name = "txtOrigResourceType"
        Me.txtOrigResourceType.ReadOnly = True
        Me.txtOrigResourceType.Size = New System.Drawing.Size(184, 21)
        Me.txtOrigResourceType.TabIndex = 25
        Me.txtOrigResourceType.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo3.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrigResourceType, UltraToolTipInfo3)
        '
        'btnReplacementResource
        '
        Me.btnReplacementResource.Location = New System.Drawing.Point(240, 28)
        Me.btnReplacementResource.Name = "btnReplacementResource"
        Me.btnReplacementResource.Size = New System.Drawing.Size(183, 23)
        Me.btnReplacementResource.TabIndex = 30
        Me.btnReplacementResource.Text = "Replacement Resource"
        UltraToolTipInfo4.ToolTipTextFormatted = "Click this button to<br/>open the payer<br/>search window.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Find Payer..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnReplacementResource, UltraToolTipInfo4)
        '
        'txtReplacementResourceDetail
        '
        Appearance4.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtReplacementResourceDetail.Appearance = Appearance4
        Me.txtReplacementResourceDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtReplacementResourceDetail.Location = New System.Drawing.Point(240, 72)
        Me.txtReplacementResourceDetail.Multiline = True
        Me.txtReplacementResourceDetail.Name = "txtReplacementResourceDetail"
        Me.txtReplacementResourceDetail.ReadOnly = True
        Me.txtReplacementResourceDetail.Size = New System.Drawing.Size(184, 96)
        Me.txtReplacementResourceDetail.TabIndex = 29
        Me.txtReplacementResourceDetail.TabStop = False
        UltraToolTipInfo5.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo5.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtReplacementResourceDetail, UltraToolTipInfo5)
        '
        'txtReplacementResourceType
        '
        Appearance3.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtReplacementResourceType.Appearance = Appearance3
        Me.txtReplacementResourceType.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtReplacementResourceType.Location = New System.Drawing.Point(240, 51)
        Me.txtReplacementResourceType.Name = "txtReplacementResourceType"
        Me.txtReplacementResourceType.ReadOnly = True
        Me.txtReplacementResourceType.Size = New System.Drawing.Size(184, 21)
        Me.txtReplacementResourceType.TabIndex = 28
        Me.txtReplacementResourceType.TabStop = False
        UltraToolTipInfo6.ToolTipTextFormatted = "Payer's name and address."
        UltraToolTipInfo6.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtReplacementResourceType, UltraToolTipInfo6)
        '
        'frmResourceAssignmentDateReplacement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 445)
        Me.Name = "frmResourceAssignmentDateReplacement"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Replacement"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReplaced, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReplaced, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReturnDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReturnDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrigResourceDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrigResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplacementResourceDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplacementResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtpReplaced As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkReplaced As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkReturnDue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpReturnDue As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents btnReplacementResource As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtReplacementResourceDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtReplacementResourceType As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnOrigResource As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtOrigResourceDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtOrigResourceType As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
