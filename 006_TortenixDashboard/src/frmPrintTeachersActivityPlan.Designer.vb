<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeachersActivityPlan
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
    Friend WithEvents lbWeekStart As Infragistics.Win.Misc.UltraLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the specific Teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date of the Week Commencing", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lbWeekStart = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpWeekStart = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpWeekStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpWeekStart)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lbWeekStart)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(513, 172)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(65, 37)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 23)
        Me.chkTeacher.TabIndex = 28
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo1.ToolTipText = "Tick for a specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo1)
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(149, 41)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(209, 22)
        Me.cbxTeacher.TabIndex = 37
        UltraToolTipInfo2.ToolTipText = "Select the specific Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo2)
        Me.cbxTeacher.Visible = False
        '
        'lbWeekStart
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lbWeekStart.Appearance = Appearance2
        Me.lbWeekStart.BackColorInternal = System.Drawing.Color.Transparent
        Me.lbWeekStart.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbWeekStart.Location = New System.Drawing.Point(63, 73)
        Me.lbWeekStart.Name = "lbWeekStart"
        Me.lbWeekStart.Size = New System.Drawing.Size(80, 16)
        Me.lbWeekStart.TabIndex = 41
        Me.lbWeekStart.Text = "Week Starting:"
        '
        'dtpWeekStart
        '
        Me.dtpWeekStart.Location = New System.Drawing.Point(149, 69)
        Me.dtpWeekStart.Name = "dtpWeekStart"
        Me.dtpWeekStart.Size = New System.Drawing.Size(144, 21)
        Me.dtpWeekStart.TabIndex = 44
        UltraToolTipInfo3.ToolTipText = "Enter the date of the Week Commencing"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpWeekStart, UltraToolTipInfo3)
        '
        'frmPrintTeachersActivityPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(513, 356)
        Me.Name = "frmPrintTeachersActivityPlan"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Activity Plan"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpWeekStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtpWeekStart As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
