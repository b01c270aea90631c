<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixScheduleDiary
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim Override2 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DiaryDayView = New Infragistics.Win.UltraWinSchedule.UltraDayView()
        Me.CalendarInfo = New Infragistics.Win.UltraWinSchedule.UltraCalendarInfo(Me.components)
        Me.CalendarLook = New Infragistics.Win.UltraWinSchedule.UltraCalendarLook(Me.components)
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DiaryMonthView = New Infragistics.Win.UltraWinSchedule.UltraMonthViewSingle()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DiaryWeekView = New Infragistics.Win.UltraWinSchedule.UltraWeekView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.DiaryDateRange = New Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.lblFilterTitle = New System.Windows.Forms.Label()
        Me.treeCalendarFilter = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.tcDiary = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraSchedulePrintDocument1 = New Infragistics.Win.UltraWinSchedule.UltraSchedulePrintDocument(Me.components)
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.UltraPrintPreviewDialog1 = New Infragistics.Win.Printing.UltraPrintPreviewDialog(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DiaryDayView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DiaryMonthView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.DiaryWeekView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.DiaryDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.treeCalendarFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcDiary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcDiary.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DiaryDayView)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(582, 522)
        '
        'DiaryDayView
        '
        Me.DiaryDayView.CalendarInfo = Me.CalendarInfo
        Me.DiaryDayView.CalendarLook = Me.CalendarLook
        Me.DiaryDayView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiaryDayView.Location = New System.Drawing.Point(0, 0)
        Me.DiaryDayView.Name = "DiaryDayView"
        Me.DiaryDayView.ShowClickToAddIndicator = Infragistics.Win.DefaultableBoolean.[False]
        Me.DiaryDayView.Size = New System.Drawing.Size(582, 522)
        Me.DiaryDayView.TabIndex = 0
        Me.DiaryDayView.Text = "DiaryDayView"
        '
        'CalendarInfo
        '
        Me.CalendarInfo.AppointmentActionsEnabled = False
        Me.CalendarInfo.DataBindingsForAppointments.BindingContextControl = Me
        Me.CalendarInfo.DataBindingsForOwners.BindingContextControl = Me
        Me.CalendarInfo.MaxSelectedDays = 42
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DiaryMonthView)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(582, 522)
        '
        'DiaryMonthView
        '
        Me.DiaryMonthView.AppointmentEndTimeVisible = True
        Me.DiaryMonthView.CalendarInfo = Me.CalendarInfo
        Me.DiaryMonthView.CalendarLook = Me.CalendarLook
        Me.DiaryMonthView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiaryMonthView.Location = New System.Drawing.Point(0, 0)
        Me.DiaryMonthView.Name = "DiaryMonthView"
        Me.DiaryMonthView.ShowClickToAddIndicator = Infragistics.Win.DefaultableBoolean.[False]
        Me.DiaryMonthView.Size = New System.Drawing.Size(582, 522)
        Me.DiaryMonthView.TabIndex = 0
        Me.DiaryMonthView.TimeDisplayStyle = Infragistics.Win.UltraWinSchedule.TimeDisplayStyleEnum.Clock
        Me.DiaryMonthView.VisibleWeeks = 6
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.DiaryWeekView)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(582, 522)
        '
        'DiaryWeekView
        '
        Me.DiaryWeekView.AppointmentEndTimeVisible = True
        Me.DiaryWeekView.CalendarInfo = Me.CalendarInfo
        Me.DiaryWeekView.CalendarLook = Me.CalendarLook
        Me.DiaryWeekView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiaryWeekView.Location = New System.Drawing.Point(0, 0)
        Me.DiaryWeekView.MaximumOwnersInView = 5
        Me.DiaryWeekView.Name = "DiaryWeekView"
        Me.DiaryWeekView.OwnerDisplayStyle = Infragistics.Win.UltraWinSchedule.OwnerDisplayStyle.Separate
        Me.DiaryWeekView.ShowClickToAddIndicator = Infragistics.Win.DefaultableBoolean.[False]
        Me.DiaryWeekView.Size = New System.Drawing.Size(582, 522)
        Me.DiaryWeekView.TabIndex = 0
        Me.DiaryWeekView.TimeDisplayStyle = Infragistics.Win.UltraWinSchedule.TimeDisplayStyleEnum.Clock
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tcDiary)
        Me.SplitContainer1.Size = New System.Drawing.Size(879, 522)
        Me.SplitContainer1.SplitterDistance = 293
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.DiaryDateRange)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(293, 522)
        Me.SplitContainer2.SplitterDistance = 300
        Me.SplitContainer2.TabIndex = 0
        '
        'DiaryDateRange
        '
        Me.DiaryDateRange.BackColor = System.Drawing.SystemColors.Window
        Me.DiaryDateRange.CalendarInfo = Me.CalendarInfo
        Me.DiaryDateRange.CalendarLook = Me.CalendarLook
        Me.DiaryDateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiaryDateRange.Location = New System.Drawing.Point(0, 0)
        Me.DiaryDateRange.MonthDimensions = New System.Drawing.Size(2, 2)
        Me.DiaryDateRange.Name = "DiaryDateRange"
        Me.DiaryDateRange.Size = New System.Drawing.Size(288, 256)
        Me.DiaryDateRange.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.AutoScroll = True
        Me.SplitContainer3.Panel1.Controls.Add(Me.lblFilterTitle)
        Me.SplitContainer3.Panel1.Controls.Add(Me.treeCalendarFilter)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.AutoScroll = True
        Me.SplitContainer3.Panel2.Controls.Add(Me.PropertyGrid)
        Me.SplitContainer3.Panel2MinSize = 0
        Me.SplitContainer3.Size = New System.Drawing.Size(293, 218)
        Me.SplitContainer3.SplitterDistance = 109
        Me.SplitContainer3.TabIndex = 1
        '
        'lblFilterTitle
        '
        Me.lblFilterTitle.AutoSize = True
        Me.lblFilterTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblFilterTitle.Name = "lblFilterTitle"
        Me.lblFilterTitle.Size = New System.Drawing.Size(88, 17)
        Me.lblFilterTitle.TabIndex = 1
        Me.lblFilterTitle.Text = "Diary Filter"
        '
        'treeCalendarFilter
        '
        Me.treeCalendarFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.treeCalendarFilter.Location = New System.Drawing.Point(0, 23)
        Me.treeCalendarFilter.Name = "treeCalendarFilter"
        Override2.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        Override2.SelectionType = Infragistics.Win.UltraWinTree.SelectType.[Single]
        Me.treeCalendarFilter.Override = Override2
        Me.treeCalendarFilter.Size = New System.Drawing.Size(293, 86)
        Me.treeCalendarFilter.TabIndex = 0
        '
        'PropertyGrid
        '
        Me.PropertyGrid.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.Size = New System.Drawing.Size(293, 105)
        Me.PropertyGrid.TabIndex = 0
        '
        'tcDiary
        '
        Me.tcDiary.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcDiary.Controls.Add(Me.UltraTabPageControl1)
        Me.tcDiary.Controls.Add(Me.UltraTabPageControl2)
        Me.tcDiary.Controls.Add(Me.UltraTabPageControl3)
        Me.tcDiary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDiary.Location = New System.Drawing.Point(0, 0)
        Me.tcDiary.Name = "tcDiary"
        Me.tcDiary.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcDiary.Size = New System.Drawing.Size(582, 522)
        Me.tcDiary.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2010Ribbon
        Me.tcDiary.TabIndex = 0
        UltraTab1.Key = "DayView"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "tab1"
        UltraTab2.Key = "MonthView"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "tab2"
        UltraTab3.Key = "WeekView"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "tab3"
        Me.tcDiary.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(582, 522)
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'UltraPrintPreviewDialog1
        '
        Me.UltraPrintPreviewDialog1.Name = "UltraPrintPreviewDialog1"
        '
        'TortenixScheduleDiary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "TortenixScheduleDiary"
        Me.Size = New System.Drawing.Size(879, 522)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DiaryDayView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DiaryMonthView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.DiaryWeekView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.DiaryDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.treeCalendarFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcDiary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcDiary.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents DiaryDateRange As Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti
    Friend WithEvents tcDiary As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DiaryDayView As Infragistics.Win.UltraWinSchedule.UltraDayView
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DiaryMonthView As Infragistics.Win.UltraWinSchedule.UltraMonthViewSingle
    Friend WithEvents CalendarLook As Infragistics.Win.UltraWinSchedule.UltraCalendarLook
    Friend WithEvents CalendarInfo As Infragistics.Win.UltraWinSchedule.UltraCalendarInfo
    Friend WithEvents treeCalendarFilter As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DiaryWeekView As Infragistics.Win.UltraWinSchedule.UltraWeekView
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents lblFilterTitle As System.Windows.Forms.Label
    Friend WithEvents UltraSchedulePrintDocument1 As Infragistics.Win.UltraWinSchedule.UltraSchedulePrintDocument
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents UltraPrintPreviewDialog1 As Infragistics.Win.Printing.UltraPrintPreviewDialog
End Class
