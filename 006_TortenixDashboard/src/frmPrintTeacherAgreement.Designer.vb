<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherAgreement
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
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Faculty", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Academic Year", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select specific Faculty from Menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Department", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Teacher from Menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Department from Menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Area from Menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Area", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo160 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem44 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem45 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem46 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem47 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Employment Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem96 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem97 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Employment Status", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintTeacherAgreement))
        Me.chkFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxAcademicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxFaculty = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSector = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pnlTeacherOptions = New System.Windows.Forms.Panel()
        Me.optContractStaff = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTeacherOptions.SuspendLayout()
        CType(Me.optContractStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.optReportType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optContractStaff)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlTeacherOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxAcademicYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(662, 238)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkFaculty
        '
        Me.chkFaculty.BackColor = System.Drawing.Color.Transparent
        Me.chkFaculty.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFaculty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkFaculty.Location = New System.Drawing.Point(36, 55)
        Me.chkFaculty.Name = "chkFaculty"
        Me.chkFaculty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFaculty.Size = New System.Drawing.Size(60, 25)
        Me.chkFaculty.TabIndex = 20
        Me.chkFaculty.Text = "Faculty"
        UltraToolTipInfo9.ToolTipText = "Tick for specific Faculty"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFaculty, UltraToolTipInfo9)
        '
        'cbxAcademicYear
        '
        Me.cbxAcademicYear.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxAcademicYear.LimitToList = True
        Me.cbxAcademicYear.Location = New System.Drawing.Point(188, 23)
        Me.cbxAcademicYear.MaxDropDownItems = 10
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(90, 22)
        Me.cbxAcademicYear.TabIndex = 0
        UltraToolTipInfo39.ToolTipText = "Select Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxAcademicYear, UltraToolTipInfo39)
        '
        'cbxFaculty
        '
        Me.cbxFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxFaculty.LimitToList = True
        Me.cbxFaculty.Location = New System.Drawing.Point(110, 58)
        Me.cbxFaculty.MaxDropDownItems = 10
        Me.cbxFaculty.Name = "cbxFaculty"
        Me.cbxFaculty.Size = New System.Drawing.Size(208, 22)
        Me.cbxFaculty.TabIndex = 0
        Me.cbxFaculty.TabStop = False
        UltraToolTipInfo33.ToolTipText = "Select specific Faculty from Menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFaculty, UltraToolTipInfo33)
        Me.cbxFaculty.Visible = False
        '
        'chkDepartment
        '
        Me.chkDepartment.BackColor = System.Drawing.Color.Transparent
        Me.chkDepartment.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDepartment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDepartment.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkDepartment.Location = New System.Drawing.Point(11, 3)
        Me.chkDepartment.Name = "chkDepartment"
        Me.chkDepartment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDepartment.Size = New System.Drawing.Size(85, 24)
        Me.chkDepartment.TabIndex = 10
        Me.chkDepartment.Text = "Department"
        UltraToolTipInfo34.ToolTipText = "Tick for specific Department"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDepartment, UltraToolTipInfo34)
        '
        'Label1
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance15
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(78, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Academic Year:"
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(188, 92)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(208, 22)
        Me.cbxTeacher.TabIndex = 0
        Me.cbxTeacher.TabStop = False
        UltraToolTipInfo38.ToolTipText = "Select Teacher from Menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo38)
        Me.cbxTeacher.Visible = False
        '
        'cbxSector
        '
        Me.cbxSector.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSector.LimitToList = True
        Me.cbxSector.Location = New System.Drawing.Point(110, 2)
        Me.cbxSector.MaxDropDownItems = 10
        Me.cbxSector.Name = "cbxSector"
        Me.cbxSector.Size = New System.Drawing.Size(208, 22)
        Me.cbxSector.TabIndex = 0
        Me.cbxSector.TabStop = False
        UltraToolTipInfo37.ToolTipText = "Select Department from Menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSector, UltraToolTipInfo37)
        Me.cbxSector.Visible = False
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(110, 30)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(208, 22)
        Me.cbxArea.TabIndex = 0
        Me.cbxArea.TabStop = False
        UltraToolTipInfo36.ToolTipText = "Select Area from Menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, UltraToolTipInfo36)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkArea.Location = New System.Drawing.Point(48, 30)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(48, 24)
        Me.chkArea.TabIndex = 15
        Me.chkArea.Text = "Area"
        UltraToolTipInfo35.ToolTipText = "Tick for specific Area"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkArea, UltraToolTipInfo35)
        '
        'chkTeacher
        '
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkTeacher.Location = New System.Drawing.Point(110, 92)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(64, 24)
        Me.chkTeacher.TabIndex = 5
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo160.ToolTipText = "Tick for specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo160)
        '
        'pnlTeacherOptions
        '
        Me.pnlTeacherOptions.Controls.Add(Me.chkFaculty)
        Me.pnlTeacherOptions.Controls.Add(Me.chkArea)
        Me.pnlTeacherOptions.Controls.Add(Me.cbxArea)
        Me.pnlTeacherOptions.Controls.Add(Me.cbxFaculty)
        Me.pnlTeacherOptions.Controls.Add(Me.cbxSector)
        Me.pnlTeacherOptions.Controls.Add(Me.chkDepartment)
        Me.pnlTeacherOptions.Location = New System.Drawing.Point(78, 122)
        Me.pnlTeacherOptions.Name = "pnlTeacherOptions"
        Me.pnlTeacherOptions.Size = New System.Drawing.Size(318, 85)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTeacherOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTeacherOptions.TabIndex = 65
        '
        'optContractStaff
        '
        Me.optContractStaff.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optContractStaff.CheckedIndex = 0
        ValueListItem44.DataValue = CType(9, Byte)
        ValueListItem44.DisplayText = "All"
        ValueListItem45.DataValue = CType(0, Byte)
        ValueListItem45.DisplayText = "Claim"
        ValueListItem46.DataValue = CType(1, Byte)
        ValueListItem46.DisplayText = "Contract"
        ValueListItem47.DataValue = CType(2, Byte)
        ValueListItem47.DisplayText = "Sub Contract"
        Me.optContractStaff.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem44, ValueListItem45, ValueListItem46, ValueListItem47})
        Me.optContractStaff.ItemSpacingVertical = 6
        Me.optContractStaff.Location = New System.Drawing.Point(418, 94)
        Me.optContractStaff.Name = "optContractStaff"
        Me.optContractStaff.Size = New System.Drawing.Size(96, 100)
        Me.optContractStaff.TabIndex = 25
        Me.optContractStaff.Text = "All"
        UltraToolTipInfo2.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo2.ToolTipTextFormatted")
        UltraToolTipInfo2.ToolTipTitle = "Employment Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optContractStaff, UltraToolTipInfo2)
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem96.DataValue = CType(1, Byte)
        ValueListItem96.DisplayText = "Detail Agreements"
        ValueListItem97.DataValue = CType(2, Byte)
        ValueListItem97.DisplayText = "Summary of Agreements"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem96, ValueListItem97})
        Me.optReportType.ItemSpacingVertical = 6
        Me.optReportType.Location = New System.Drawing.Point(418, 19)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(169, 41)
        Me.optReportType.TabIndex = 66
        Me.optReportType.Text = "Detail Agreements"
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        UltraToolTipInfo1.ToolTipTitle = "Employment Status"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo1)
        '
        'frmPrintTeacherAgreement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 427)
        Me.Name = "frmPrintTeacherAgreement"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Teacher Agreement"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTeacherOptions.ResumeLayout(False)
        Me.pnlTeacherOptions.PerformLayout()
        CType(Me.optContractStaff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkFaculty As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxAcademicYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxFaculty As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkDepartment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSector As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlTeacherOptions As System.Windows.Forms.Panel
    Friend WithEvents optContractStaff As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
