<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintOverdueLetter
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents rdoReproduceLastLetters As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNextDueLetters As System.Windows.Forms.RadioButton
    Friend WithEvents dtpLetterDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblLetterDate As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reproduce report based on letters with specific date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce report based on Next Due Letters", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Letter Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Letter Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Provision Type from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce a Blank Test Letter", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Letter Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include School Letters", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Teacher's Letters", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include Parent Overdue Letters", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Only Produce School Letters", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Only produce Payer Letters", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.rdoReproduceLastLetters = New System.Windows.Forms.RadioButton()
        Me.rdoNextDueLetters = New System.Windows.Forms.RadioButton()
        Me.dtpLetterDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblLetterDate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLetterDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoTest = New System.Windows.Forms.RadioButton()
        Me.nupTest = New System.Windows.Forms.NumericUpDown()
        Me.lblTest = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlTest = New System.Windows.Forms.Panel()
        Me.rdoSchool = New System.Windows.Forms.RadioButton()
        Me.rdoTeacher = New System.Windows.Forms.RadioButton()
        Me.rdoParent = New System.Windows.Forms.RadioButton()
        Me.pnlSchoolLetters = New System.Windows.Forms.Panel()
        Me.rdoSchoolLetters = New System.Windows.Forms.RadioButton()
        Me.rdoPayerLetters = New System.Windows.Forms.RadioButton()
        Me.ReportTimer = New System.Windows.Forms.Timer(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpLetterDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLetterDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTest.SuspendLayout()
        Me.pnlSchoolLetters.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlSchoolLetters)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlTest)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoTest)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLetterDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoReproduceLastLetters)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpLetterDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoNextDueLetters)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLetterDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 264)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1016, 419)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'rdoReproduceLastLetters
        '
        Me.rdoReproduceLastLetters.BackColor = System.Drawing.Color.Transparent
        Me.rdoReproduceLastLetters.Location = New System.Drawing.Point(118, 87)
        Me.rdoReproduceLastLetters.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoReproduceLastLetters.Name = "rdoReproduceLastLetters"
        Me.rdoReproduceLastLetters.Size = New System.Drawing.Size(366, 46)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReproduceLastLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReproduceLastLetters.TabIndex = 35
        Me.rdoReproduceLastLetters.Text = "Reproduce Letters Dated"
        UltraToolTipInfo1.ToolTipText = "Reproduce report based on letters with specific date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReproduceLastLetters, UltraToolTipInfo1)
        Me.rdoReproduceLastLetters.UseVisualStyleBackColor = False
        '
        'rdoNextDueLetters
        '
        Me.rdoNextDueLetters.BackColor = System.Drawing.Color.Transparent
        Me.rdoNextDueLetters.Checked = True
        Me.rdoNextDueLetters.Location = New System.Drawing.Point(118, 29)
        Me.rdoNextDueLetters.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoNextDueLetters.Name = "rdoNextDueLetters"
        Me.rdoNextDueLetters.Size = New System.Drawing.Size(256, 46)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoNextDueLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoNextDueLetters.TabIndex = 34
        Me.rdoNextDueLetters.TabStop = True
        Me.rdoNextDueLetters.Text = "Next Due Letters"
        UltraToolTipInfo2.ToolTipText = "Produce report based on Next Due Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoNextDueLetters, UltraToolTipInfo2)
        Me.rdoNextDueLetters.UseVisualStyleBackColor = False
        '
        'dtpLetterDate
        '
        Me.dtpLetterDate.Location = New System.Drawing.Point(538, 35)
        Me.dtpLetterDate.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.dtpLetterDate.Name = "dtpLetterDate"
        Me.dtpLetterDate.Size = New System.Drawing.Size(198, 34)
        Me.dtpLetterDate.TabIndex = 37
        UltraToolTipInfo3.ToolTipText = "Enter Letter Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpLetterDate, UltraToolTipInfo3)
        '
        'lblLetterDate
        '
        Me.lblLetterDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLetterDate.Location = New System.Drawing.Point(386, 40)
        Me.lblLetterDate.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblLetterDate.Name = "lblLetterDate"
        Me.lblLetterDate.Size = New System.Drawing.Size(144, 44)
        Me.lblLetterDate.TabIndex = 38
        Me.lblLetterDate.Text = "Letter Date:"
        '
        'cbxLetterDate
        '
        Me.cbxLetterDate.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxLetterDate.LimitToList = True
        Me.cbxLetterDate.Location = New System.Drawing.Point(538, 90)
        Me.cbxLetterDate.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxLetterDate.Name = "cbxLetterDate"
        Me.cbxLetterDate.Size = New System.Drawing.Size(198, 35)
        Me.cbxLetterDate.TabIndex = 39
        UltraToolTipInfo4.ToolTipText = "Enter Letter Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLetterDate, UltraToolTipInfo4)
        Me.cbxLetterDate.Visible = False
        '
        'lblBillingType
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance1
        Me.lblBillingType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblBillingType.Location = New System.Drawing.Point(118, 310)
        Me.lblBillingType.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(398, 44)
        Me.lblBillingType.TabIndex = 40
        Me.lblBillingType.Text = "Letters Relating to Billing Type:"
        '
        'cbxBillingType
        '
        Me.cbxBillingType.Location = New System.Drawing.Point(538, 302)
        Me.cbxBillingType.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(406, 35)
        Me.cbxBillingType.TabIndex = 41
        Me.cbxBillingType.Text = "UltraCombo1"
        UltraToolTipInfo5.ToolTipText = "Select relevant Provision Type from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo5)
        '
        'rdoTest
        '
        Me.rdoTest.BackColor = System.Drawing.Color.Transparent
        Me.rdoTest.Location = New System.Drawing.Point(118, 144)
        Me.rdoTest.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoTest.Name = "rdoTest"
        Me.rdoTest.Size = New System.Drawing.Size(366, 46)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTest, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTest.TabIndex = 42
        Me.rdoTest.Text = "Test Letter Layout"
        UltraToolTipInfo6.ToolTipText = "Produce a Blank Test Letter"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTest, UltraToolTipInfo6)
        Me.rdoTest.UseVisualStyleBackColor = False
        '
        'nupTest
        '
        Me.nupTest.Location = New System.Drawing.Point(318, 10)
        Me.nupTest.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.nupTest.Name = "nupTest"
        Me.nupTest.Size = New System.Drawing.Size(70, 31)
        Me.InboxControlStyler1.SetStyleSettings(Me.nupTest, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nupTest.TabIndex = 43
        UltraToolTipInfo7.ToolTipText = "Enter Letter Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nupTest, UltraToolTipInfo7)
        '
        'lblTest
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTest.Appearance = Appearance2
        Me.lblTest.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTest.Location = New System.Drawing.Point(190, 6)
        Me.lblTest.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(116, 44)
        Me.lblTest.TabIndex = 44
        Me.lblTest.Text = "Letter No:"
        '
        'pnlTest
        '
        Me.pnlTest.Controls.Add(Me.rdoSchool)
        Me.pnlTest.Controls.Add(Me.rdoTeacher)
        Me.pnlTest.Controls.Add(Me.rdoParent)
        Me.pnlTest.Controls.Add(Me.lblTest)
        Me.pnlTest.Controls.Add(Me.nupTest)
        Me.pnlTest.Location = New System.Drawing.Point(538, 146)
        Me.pnlTest.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.pnlTest.Name = "pnlTest"
        Me.pnlTest.Size = New System.Drawing.Size(400, 144)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTest, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTest.TabIndex = 45
        '
        'rdoSchool
        '
        Me.rdoSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchool.Checked = True
        Me.rdoSchool.Location = New System.Drawing.Point(18, 100)
        Me.rdoSchool.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.Size = New System.Drawing.Size(340, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchool.TabIndex = 47
        Me.rdoSchool.TabStop = True
        Me.rdoSchool.Text = "School Letter"
        UltraToolTipInfo8.ToolTipText = "Tick to include School Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchool, UltraToolTipInfo8)
        Me.rdoSchool.UseVisualStyleBackColor = False
        '
        'rdoTeacher
        '
        Me.rdoTeacher.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeacher.Checked = True
        Me.rdoTeacher.Location = New System.Drawing.Point(18, 56)
        Me.rdoTeacher.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoTeacher.Name = "rdoTeacher"
        Me.rdoTeacher.Size = New System.Drawing.Size(244, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoTeacher, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeacher.TabIndex = 46
        Me.rdoTeacher.TabStop = True
        Me.rdoTeacher.Text = "Teacher Letter"
        UltraToolTipInfo9.ToolTipText = "Tick to include Teacher's Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeacher, UltraToolTipInfo9)
        Me.rdoTeacher.UseVisualStyleBackColor = False
        '
        'rdoParent
        '
        Me.rdoParent.BackColor = System.Drawing.Color.Transparent
        Me.rdoParent.Checked = True
        Me.rdoParent.Location = New System.Drawing.Point(18, 12)
        Me.rdoParent.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoParent.Name = "rdoParent"
        Me.rdoParent.Size = New System.Drawing.Size(160, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoParent, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoParent.TabIndex = 45
        Me.rdoParent.TabStop = True
        Me.rdoParent.Text = "Parent"
        UltraToolTipInfo10.ToolTipText = "Tick to include Parent Overdue Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoParent, UltraToolTipInfo10)
        Me.rdoParent.UseVisualStyleBackColor = False
        '
        'pnlSchoolLetters
        '
        Me.pnlSchoolLetters.Controls.Add(Me.rdoSchoolLetters)
        Me.pnlSchoolLetters.Controls.Add(Me.rdoPayerLetters)
        Me.pnlSchoolLetters.Location = New System.Drawing.Point(114, 365)
        Me.pnlSchoolLetters.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.pnlSchoolLetters.Name = "pnlSchoolLetters"
        Me.pnlSchoolLetters.Size = New System.Drawing.Size(400, 117)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSchoolLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchoolLetters.TabIndex = 49
        '
        'rdoSchoolLetters
        '
        Me.rdoSchoolLetters.AutoSize = True
        Me.rdoSchoolLetters.Location = New System.Drawing.Point(4, 58)
        Me.rdoSchoolLetters.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoSchoolLetters.Name = "rdoSchoolLetters"
        Me.rdoSchoolLetters.Size = New System.Drawing.Size(181, 29)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchoolLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchoolLetters.TabIndex = 1
        Me.rdoSchoolLetters.TabStop = True
        Me.rdoSchoolLetters.Text = "School Letters"
        UltraToolTipInfo11.ToolTipText = "Only Produce School Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchoolLetters, UltraToolTipInfo11)
        Me.rdoSchoolLetters.UseVisualStyleBackColor = True
        '
        'rdoPayerLetters
        '
        Me.rdoPayerLetters.AutoSize = True
        Me.rdoPayerLetters.Checked = True
        Me.rdoPayerLetters.Location = New System.Drawing.Point(4, 6)
        Me.rdoPayerLetters.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.rdoPayerLetters.Name = "rdoPayerLetters"
        Me.rdoPayerLetters.Size = New System.Drawing.Size(171, 29)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoPayerLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPayerLetters.TabIndex = 0
        Me.rdoPayerLetters.TabStop = True
        Me.rdoPayerLetters.Text = "Payer Letters"
        UltraToolTipInfo12.ToolTipText = "Only produce Payer Letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPayerLetters, UltraToolTipInfo12)
        Me.rdoPayerLetters.UseVisualStyleBackColor = False
        '
        'frmPrintOverdueLetter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.ClientSize = New System.Drawing.Size(1016, 731)
        Me.Margin = New System.Windows.Forms.Padding(24, 23, 24, 23)
        Me.Name = "frmPrintOverdueLetter"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Overdue Letters"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpLetterDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLetterDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTest.ResumeLayout(False)
        Me.pnlSchoolLetters.ResumeLayout(False)
        Me.pnlSchoolLetters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxLetterDate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents nupTest As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTest As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoTest As System.Windows.Forms.RadioButton
    Friend WithEvents pnlTest As System.Windows.Forms.Panel
    Friend WithEvents rdoSchool As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTeacher As System.Windows.Forms.RadioButton
    Friend WithEvents rdoParent As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSchoolLetters As System.Windows.Forms.Panel
    Friend WithEvents rdoSchoolLetters As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPayerLetters As System.Windows.Forms.RadioButton
    Friend WithEvents ReportTimer As System.Windows.Forms.Timer
End Class
