<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintSummons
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(454, 221)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblFromDate
        '
        Appearance.TextHAlignAsString = "Right"
        Me.lblFromDate.Appearance = Appearance
        Me.lblFromDate.Location = New System.Drawing.Point(95, 76)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(63, 23)
        Me.lblFromDate.TabIndex = 0
        Me.lblFromDate.Text = "From Date:"
        '
        'lblToDate
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblToDate.Appearance = Appearance2
        Me.lblToDate.Location = New System.Drawing.Point(95, 120)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(63, 23)
        Me.lblToDate.TabIndex = 1
        Me.lblToDate.Text = "To Date:"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.DateTime = New Date(2013, 4, 8, 0, 0, 0, 0)
        Me.dtpFromDate.Location = New System.Drawing.Point(168, 75)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpFromDate.TabIndex = 2
        UltraToolTipInfo1.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo1)
        Me.dtpFromDate.Value = New Date(2013, 4, 8, 0, 0, 0, 0)
        '
        'dtpToDate
        '
        Me.dtpToDate.DateTime = New Date(2013, 4, 8, 0, 0, 0, 0)
        Me.dtpToDate.Location = New System.Drawing.Point(168, 119)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(144, 21)
        Me.dtpToDate.TabIndex = 3
        UltraToolTipInfo2.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo2)
        Me.dtpToDate.Value = New Date(2013, 4, 8, 0, 0, 0, 0)
        '
        'frmPrintSummons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(454, 410)
        Me.Name = "frmPrintSummons"
        Me.RibbonText = "Print Summons and Appeals"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Summons and Appeals"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
