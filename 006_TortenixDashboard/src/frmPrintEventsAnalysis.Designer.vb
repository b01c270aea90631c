<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintEventsAnalysis
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant teacher from drop down menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(484, 166)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(159, 88)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(192, 22)
        Me.cbxTeacher.TabIndex = 0
        Me.cbxTeacher.TabStop = False
        UltraToolTipInfo1.ToolTipText = "Select relevant teacher from drop down menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo1)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacher.Location = New System.Drawing.Point(83, 88)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(67, 24)
        Me.chkTeacher.TabIndex = 5
        Me.chkTeacher.Text = "Teacher:"
        UltraToolTipInfo3.ToolTipText = "Tick for specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo3)
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(159, 57)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(79, 21)
        Me.dtpTo.TabIndex = 47
        UltraToolTipInfo2.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpTo, UltraToolTipInfo2)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(159, 30)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(79, 21)
        Me.dtpFromDate.TabIndex = 46
        UltraToolTipInfo4.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo4)
        '
        'lblToDate
        '
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(129, 59)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(31, 23)
        Me.lblToDate.TabIndex = 45
        Me.lblToDate.Text = "To :"
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(118, 33)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(37, 23)
        Me.lblFromDate.TabIndex = 44
        Me.lblFromDate.Text = "From:"
        '
        'frmPrintEventsAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 355)
        Me.Name = "frmPrintEventsAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Event Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
End Class
