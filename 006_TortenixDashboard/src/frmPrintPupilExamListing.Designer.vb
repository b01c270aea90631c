<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilExamListing
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BorderLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether exams are scheduled or unscheduled", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select how report is grouped ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.BorderLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.pnlSchedule = New System.Windows.Forms.Panel()
        Me.optGroupBy = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxGroupBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSchedule.SuspendLayout()
        CType(Me.optGroupBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxGroupBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxGroupBy.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxGroupBy)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlSchedule)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(684, 266)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'BorderLabel2
        '
        Me.BorderLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel2.Location = New System.Drawing.Point(97, 15)
        Me.BorderLabel2.Name = "BorderLabel2"
        Me.BorderLabel2.Size = New System.Drawing.Size(24, 24)
        Me.BorderLabel2.TabIndex = 28
        Me.BorderLabel2.Text = "To"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(3, 11)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpFromDate.TabIndex = 29
        UltraToolTipInfo15.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo15)
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(127, 11)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpToDate.TabIndex = 30
        UltraToolTipInfo27.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpToDate, UltraToolTipInfo27)
        '
        'Label1
        '
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 32)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "List details of exams due to be taken"
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem5.DataValue = "S"
        ValueListItem5.DisplayText = "Exams due to be taken between"
        ValueListItem6.DataValue = "U"
        ValueListItem6.DisplayText = "Unscheduled exams"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6})
        Me.optReportType.ItemSpacingHorizontal = 10
        Me.optReportType.ItemSpacingVertical = 10
        Me.optReportType.Location = New System.Drawing.Point(15, 76)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(189, 101)
        Me.optReportType.TabIndex = 32
        Me.optReportType.Text = "Exams due to be taken between"
        UltraToolTipInfo31.ToolTipText = "Select whether exams are scheduled or unscheduled"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo31)
        '
        'pnlSchedule
        '
        Me.pnlSchedule.Controls.Add(Me.dtpFromDate)
        Me.pnlSchedule.Controls.Add(Me.BorderLabel2)
        Me.pnlSchedule.Controls.Add(Me.dtpToDate)
        Me.pnlSchedule.Location = New System.Drawing.Point(207, 66)
        Me.pnlSchedule.Name = "pnlSchedule"
        Me.pnlSchedule.Size = New System.Drawing.Size(226, 45)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSchedule, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchedule.TabIndex = 33
        '
        'optGroupBy
        '
        Me.optGroupBy.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optGroupBy.CheckedIndex = 0
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "E"
        ValueListItem1.DisplayText = "Exam Listing by Exam Board"
        ValueListItem2.DataValue = "T"
        ValueListItem2.DisplayText = "Exam Listing by Teacher"
        ValueListItem3.DataValue = "D"
        ValueListItem3.DisplayText = "Exam Listing By Date and Time"
        ValueListItem4.DataValue = "L"
        ValueListItem4.DisplayText = "Exam Notification Letter"
        Me.optGroupBy.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optGroupBy.ItemSpacingHorizontal = 10
        Me.optGroupBy.ItemSpacingVertical = 10
        Me.optGroupBy.Location = New System.Drawing.Point(19, 19)
        Me.optGroupBy.Name = "optGroupBy"
        Me.optGroupBy.Size = New System.Drawing.Size(179, 122)
        Me.optGroupBy.TabIndex = 34
        Me.optGroupBy.Text = "Exam Listing by Exam Board"
        UltraToolTipInfo1.ToolTipText = "Select how report is grouped "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optGroupBy, UltraToolTipInfo1)
        '
        'gbxGroupBy
        '
        Me.gbxGroupBy.Controls.Add(Me.optGroupBy)
        Me.gbxGroupBy.Location = New System.Drawing.Point(449, 57)
        Me.gbxGroupBy.Name = "gbxGroupBy"
        Me.gbxGroupBy.Size = New System.Drawing.Size(204, 146)
        Me.gbxGroupBy.TabIndex = 35
        Me.gbxGroupBy.Text = "Group By"
        '
        'frmPrintPupilExamListing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 455)
        Me.Name = "frmPrintPupilExamListing"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Pupil Exam Listing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSchedule.ResumeLayout(False)
        Me.pnlSchedule.PerformLayout()
        CType(Me.optGroupBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxGroupBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxGroupBy.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents pnlSchedule As System.Windows.Forms.Panel
    Friend WithEvents gbxGroupBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optGroupBy As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
