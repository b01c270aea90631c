<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintEventRegister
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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Teacher from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific teacher", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date period for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxEvent = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkEvent = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkEvent)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxEvent)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(666, 350)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxEvent
        '
        Me.cbxEvent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxEvent.LimitToList = True
        Me.cbxEvent.Location = New System.Drawing.Point(168, 213)
        Me.cbxEvent.MaxDropDownItems = 10
        Me.cbxEvent.Name = "cbxEvent"
        Me.cbxEvent.Size = New System.Drawing.Size(217, 22)
        Me.cbxEvent.TabIndex = 0
        Me.cbxEvent.TabStop = False
        UltraToolTipInfo1.ToolTipText = "Select the relevant Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxEvent, UltraToolTipInfo1)
        Me.cbxEvent.Visible = False
        '
        'chkEvent
        '
        Me.chkEvent.BackColor = System.Drawing.Color.Transparent
        Me.chkEvent.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEvent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEvent.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkEvent.Location = New System.Drawing.Point(111, 213)
        Me.chkEvent.Name = "chkEvent"
        Me.chkEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEvent.Size = New System.Drawing.Size(51, 24)
        Me.chkEvent.TabIndex = 5
        Me.chkEvent.Text = "Event"
        UltraToolTipInfo2.ToolTipText = "Tick for specific teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkEvent, UltraToolTipInfo2)
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select schedules during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select schedules during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(8, 35)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select schedules on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 0
        Me.TortenixDateRange1.Title = "Print Teacher Schedules"
        UltraToolTipInfo3.ToolTipText = "Select the relevant date period for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo3)
        Me.TortenixDateRange1.WeekStartDescription = "Select schedules during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = True
        '
        'chkIncludePupilNotes
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance12
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(168, 259)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludePupilNotes.TabIndex = 42
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'frmPrintEventRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 539)
        Me.Name = "frmPrintEventRegister"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Event Register"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEvent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEvent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cbxEvent As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkEvent As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
