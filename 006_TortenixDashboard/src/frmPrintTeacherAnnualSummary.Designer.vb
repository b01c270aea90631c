<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherAnnualSummary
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Faculty", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Academic Year", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Faculty from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Sector", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Sector from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Area from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Area", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxAcademicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFaculty = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSector = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSector = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkFaculty)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxAcademicYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxFaculty)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSector)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSector)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxArea)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkArea)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(440, 177)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkFaculty
        '
        Me.chkFaculty.BackColor = System.Drawing.Color.Transparent
        Me.chkFaculty.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFaculty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkFaculty.Location = New System.Drawing.Point(101, 149)
        Me.chkFaculty.Name = "chkFaculty"
        Me.chkFaculty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFaculty.Size = New System.Drawing.Size(60, 25)
        Me.chkFaculty.TabIndex = 49
        Me.chkFaculty.Text = "Faculty"
        UltraToolTipInfo1.ToolTipText = "Tick for a specific Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFaculty, UltraToolTipInfo1)
        '
        'cbxAcademicYear
        '
        Me.cbxAcademicYear.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxAcademicYear.LimitToList = True
        Me.cbxAcademicYear.Location = New System.Drawing.Point(175, 22)
        Me.cbxAcademicYear.MaxDropDownItems = 10
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(90, 22)
        Me.cbxAcademicYear.TabIndex = 47
        UltraToolTipInfo2.ToolTipText = "Select the relevant Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcademicYear, UltraToolTipInfo2)
        '
        'cbxFaculty
        '
        Me.cbxFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxFaculty.LimitToList = True
        Me.cbxFaculty.Location = New System.Drawing.Point(175, 149)
        Me.cbxFaculty.MaxDropDownItems = 10
        Me.cbxFaculty.Name = "cbxFaculty"
        Me.cbxFaculty.Size = New System.Drawing.Size(208, 22)
        Me.cbxFaculty.TabIndex = 54
        UltraToolTipInfo3.ToolTipText = "Select the relevant Faculty from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFaculty, UltraToolTipInfo3)
        Me.cbxFaculty.Visible = False
        '
        'chkSector
        '
        Me.chkSector.BackColor = System.Drawing.Color.Transparent
        Me.chkSector.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSector.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSector.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkSector.Location = New System.Drawing.Point(105, 89)
        Me.chkSector.Name = "chkSector"
        Me.chkSector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSector.Size = New System.Drawing.Size(56, 24)
        Me.chkSector.TabIndex = 46
        Me.chkSector.Text = "Sector"
        UltraToolTipInfo4.ToolTipText = "Tick for a specific Sector"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSector, UltraToolTipInfo4)
        '
        'Label1
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance9
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(65, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Academic Year:"
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(175, 59)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(208, 22)
        Me.cbxTeacher.TabIndex = 51
        UltraToolTipInfo5.ToolTipText = "Select the relevant Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo5)
        Me.cbxTeacher.Visible = False
        '
        'cbxSector
        '
        Me.cbxSector.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSector.LimitToList = True
        Me.cbxSector.Location = New System.Drawing.Point(175, 89)
        Me.cbxSector.MaxDropDownItems = 10
        Me.cbxSector.Name = "cbxSector"
        Me.cbxSector.Size = New System.Drawing.Size(208, 22)
        Me.cbxSector.TabIndex = 52
        UltraToolTipInfo6.ToolTipText = "Select the relevant Sector from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSector, UltraToolTipInfo6)
        Me.cbxSector.Visible = False
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(175, 119)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(208, 22)
        Me.cbxArea.TabIndex = 53
        UltraToolTipInfo7.ToolTipText = "Select the relevant Area from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo7)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkArea.Location = New System.Drawing.Point(113, 119)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(48, 24)
        Me.chkArea.TabIndex = 48
        Me.chkArea.Text = "Area"
        UltraToolTipInfo8.ToolTipText = "Tick for a specific Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo8)
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacher.Location = New System.Drawing.Point(97, 59)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 24)
        Me.chkTeacher.TabIndex = 45
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo9.ToolTipText = "Tick for a specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo9)
        '
        'frmPrintTeacherAnnualSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 361)
        Me.Name = "frmPrintTeacherAnnualSummary"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "frmPrintTeacherAnnualSummary"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkFaculty As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxAcademicYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxFaculty As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSector As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSector As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
