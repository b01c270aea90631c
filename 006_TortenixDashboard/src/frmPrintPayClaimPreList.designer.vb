<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPayClaimPreList
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbxPayClaimDate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoSummary As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDetail As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a summarised version of the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a detailed report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxPayClaimDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoSummary = New System.Windows.Forms.RadioButton()
        Me.rdoDetail = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayClaimDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxPayClaimDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoDetail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSummary)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(479, 141)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxPayClaimDate
        '
        Me.cbxPayClaimDate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxPayClaimDate.LimitToList = True
        Me.cbxPayClaimDate.Location = New System.Drawing.Point(228, 27)
        Me.cbxPayClaimDate.MaxDropDownItems = 10
        Me.cbxPayClaimDate.Name = "cbxPayClaimDate"
        Me.cbxPayClaimDate.Size = New System.Drawing.Size(128, 22)
        Me.cbxPayClaimDate.TabIndex = 43
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(94, 27)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(128, 23)
        Me.lblFromDate.TabIndex = 42
        Me.lblFromDate.Text = "Pay Claims Due Up To:"
        '
        'rdoSummary
        '
        Me.rdoSummary.BackColor = System.Drawing.Color.Transparent
        Me.rdoSummary.Location = New System.Drawing.Point(228, 83)
        Me.rdoSummary.Name = "rdoSummary"
        Me.rdoSummary.Size = New System.Drawing.Size(144, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSummary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSummary.TabIndex = 45
        Me.rdoSummary.Text = "Summary"
        UltraToolTipInfo1.ToolTipText = "Tick for a summarised version of the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSummary, UltraToolTipInfo1)
        Me.rdoSummary.UseVisualStyleBackColor = False
        '
        'rdoDetail
        '
        Me.rdoDetail.BackColor = System.Drawing.Color.Transparent
        Me.rdoDetail.Checked = True
        Me.rdoDetail.Location = New System.Drawing.Point(228, 54)
        Me.rdoDetail.Name = "rdoDetail"
        Me.rdoDetail.Size = New System.Drawing.Size(144, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDetail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDetail.TabIndex = 44
        Me.rdoDetail.TabStop = True
        Me.rdoDetail.Text = "Detail"
        UltraToolTipInfo2.ToolTipText = "Tick for a detailed report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDetail, UltraToolTipInfo2)
        Me.rdoDetail.UseVisualStyleBackColor = False
        '
        'frmPrintPayClaimPreList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(479, 330)
        Me.Name = "frmPrintPayClaimPreList"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Claim Pre List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayClaimDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
