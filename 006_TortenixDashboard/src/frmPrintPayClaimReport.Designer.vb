<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPayClaimReport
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

    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPayClaimDate As Infragistics.Win.UltraWinGrid.UltraCombo
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxPayClaimDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPayClaimDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxPayClaimDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(413, 97)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(0, Infragistics.Win.DefaultableBoolean)))
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(43, 43)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(100, 23)
        Me.lblFromDate.TabIndex = 42
        Me.lblFromDate.Text = "Pay Claims Dated:"
        '
        'cbxPayClaimDate
        '
        Me.cbxPayClaimDate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxPayClaimDate.LimitToList = True
        Me.cbxPayClaimDate.Location = New System.Drawing.Point(149, 43)
        Me.cbxPayClaimDate.MaxDropDownItems = 10
        Me.cbxPayClaimDate.Name = "cbxPayClaimDate"
        Me.cbxPayClaimDate.Size = New System.Drawing.Size(128, 22)
        Me.cbxPayClaimDate.TabIndex = 43
        '
        'frmPrintPayClaimReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(413, 281)
        Me.Name = "frmPrintPayClaimReport"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(0, Infragistics.Win.DefaultableBoolean)))
        Me.Text = "Print Teacher Claim Report"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPayClaimDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
