<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllocateTillDate
    Inherits Tortenix.Dashboard.frmEditBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a date to be allocated to", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpUntilDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblUntilDate = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpUntilDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblUntilDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpUntilDate)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(337, 111)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpUntilDate
        '
        Me.dtpUntilDate.Location = New System.Drawing.Point(146, 46)
        Me.dtpUntilDate.Name = "dtpUntilDate"
        Me.dtpUntilDate.Size = New System.Drawing.Size(115, 21)
        Me.dtpUntilDate.TabIndex = 3
        UltraToolTipInfo1.ToolTipText = "Select a date to be allocated to"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpUntilDate, UltraToolTipInfo1)
        '
        'lblUntilDate
        '
        Me.lblUntilDate.Location = New System.Drawing.Point(49, 50)
        Me.lblUntilDate.Name = "lblUntilDate"
        Me.lblUntilDate.Size = New System.Drawing.Size(93, 23)
        Me.lblUntilDate.TabIndex = 4
        Me.lblUntilDate.Text = "Allocate to date:"
        '
        'frmAllocateTillDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(337, 298)
        Me.Name = "frmAllocateTillDate"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Write Off"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpUntilDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblUntilDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpUntilDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
