<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPayClaimSummary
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

    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPayClaimDate As Infragistics.Win.UltraWinGrid.UltraCombo
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxPayClaimDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayClaimDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxPayClaimDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(454, 117)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(0, Infragistics.Win.DefaultableBoolean)))
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(49, 29)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(64, 25)
        Me.chkTeacher.TabIndex = 25
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo1.ToolTipText = "Tick for a specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(132, 28)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(224, 22)
        Me.cbxTeacher.TabIndex = 26
        UltraToolTipInfo2.ToolTipText = "Select the relevant Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo2)
        Me.cbxTeacher.Visible = False
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(49, 60)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(64, 23)
        Me.lblFromDate.TabIndex = 44
        Me.lblFromDate.Text = "From Date:"
        '
        'cbxPayClaimDate
        '
        Me.cbxPayClaimDate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxPayClaimDate.LimitToList = True
        Me.cbxPayClaimDate.Location = New System.Drawing.Point(132, 56)
        Me.cbxPayClaimDate.MaxDropDownItems = 10
        Me.cbxPayClaimDate.Name = "cbxPayClaimDate"
        Me.cbxPayClaimDate.Size = New System.Drawing.Size(128, 22)
        Me.cbxPayClaimDate.TabIndex = 43
        '
        'frmPrintPayClaimSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(454, 306)
        Me.Name = "frmPrintPayClaimSummary"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(0, Infragistics.Win.DefaultableBoolean)))
        Me.Text = "Print Pay Claim Summary"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayClaimDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
