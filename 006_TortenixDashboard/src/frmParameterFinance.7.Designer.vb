Partial Class frmParameterFinance
    Inherits Tortenix.Dashboard.frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim UltraToolTipInfo2421 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the amount of outstanding debt above which you want to progress pupil chase letters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2422 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the amount of outstanding debt above which you want to issue pupil chase letters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2423 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include pupils receiving full remission in Teacher and School letters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2424 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the letter number to produce Teacher and School letters with", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2425 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the pupil chase letter 4", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2426 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of pupil chase letters that can be sent", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2427 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the list of outstanding debts to schools", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2428 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the pupil chase letter 3", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2429 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the pupil chase letter 2", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2430 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the number of days before sending out the pupil chase letter 1", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2431 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the list of outstanding debts to teachers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2432 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the teacher's name on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2433 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the venue information on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2434 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to replace the Activity Plan description with the Subject on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2435 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Method Adjustment", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2436 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Method Adjustment", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2437 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include a line on the invoice for each remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2438 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the teacher's name on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2439 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the default invoice title", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2440 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use credit reasons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2441 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use external debt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2442 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use alternative direct debit rate", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2443 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use charge short descriptions", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2444 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use charge category short descriptions", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2445 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use a default bank", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2446 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant default bank from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2447 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use detailed allocation", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2448 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use tuition credit", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2449 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use activity rate ledger code", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2450 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use activity rate rules", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2451 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use invoice sets", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2452 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to use credit reasons", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2453 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant write off expense from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2454 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2455 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the payment period in days", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2456 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to allow negative postings", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(900, 425)
        '
        'curChaseValue
        '
        Me.curChaseValue.Location = New System.Drawing.Point(547, 83)
        Me.curChaseValue.MaskInput = "£nnn.nn"
        Me.curChaseValue.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curChaseValue.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.curChaseValue.Name = "curChaseValue"
        Me.curChaseValue.Size = New System.Drawing.Size(57, 21)
        Me.curChaseValue.TabIndex = 20
        UltraToolTipInfo2421.ToolTipText = "Enter the amount of outstanding debt above which you want to progress pupil chase" &
    " letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curChaseValue, UltraToolTipInfo2421)
        '
        'curIssueValue
        '
        Me.curIssueValue.Location = New System.Drawing.Point(547, 45)
        Me.curIssueValue.MaskInput = "£nnn.nn"
        Me.curIssueValue.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curIssueValue.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.curIssueValue.Name = "curIssueValue"
        Me.curIssueValue.Size = New System.Drawing.Size(57, 21)
        Me.curIssueValue.TabIndex = 19
        UltraToolTipInfo2422.ToolTipText = "Enter the amount of outstanding debt above which you want to issue pupil chase le" &
    "tters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curIssueValue, UltraToolTipInfo2422)
        '
        'chkIncludeFullRemissionPupilsInLetters
        '
        Me.chkIncludeFullRemissionPupilsInLetters.Location = New System.Drawing.Point(285, 174)
        Me.chkIncludeFullRemissionPupilsInLetters.Name = "chkIncludeFullRemissionPupilsInLetters"
        Me.chkIncludeFullRemissionPupilsInLetters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeFullRemissionPupilsInLetters.Size = New System.Drawing.Size(399, 24)
        Me.chkIncludeFullRemissionPupilsInLetters.TabIndex = 18
        Me.chkIncludeFullRemissionPupilsInLetters.Text = "Include pupils receiving full remission in Teacher and School letters"
        UltraToolTipInfo2423.ToolTipText = "Tick to include pupils receiving full remission in Teacher and School letters"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeFullRemissionPupilsInLetters, UltraToolTipInfo2423)
        '
        'lblIssueLetters
        '
        Me.lblIssueLetters.Location = New System.Drawing.Point(285, 45)
        Me.lblIssueLetters.Name = "lblIssueLetters"
        Me.lblIssueLetters.Size = New System.Drawing.Size(256, 34)
        Me.lblIssueLetters.TabIndex = 8
        Me.lblIssueLetters.Text = "Enter the amount of outstanding debt above which you want to issue letters."
        '
        'nudTeacherSchoolLetterNo
        '
        Me.nudTeacherSchoolLetterNo.Location = New System.Drawing.Point(528, 203)
        Me.nudTeacherSchoolLetterNo.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudTeacherSchoolLetterNo.Name = "nudTeacherSchoolLetterNo"
        Me.nudTeacherSchoolLetterNo.Size = New System.Drawing.Size(48, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudTeacherSchoolLetterNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudTeacherSchoolLetterNo.TabIndex = 16
        Me.nudTeacherSchoolLetterNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo2424.ToolTipText = "Select the letter number to produce Teacher and School letters with"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudTeacherSchoolLetterNo, UltraToolTipInfo2424)
        '
        'nudDaysBeforeLetter4
        '
        Me.nudDaysBeforeLetter4.Location = New System.Drawing.Point(187, 173)
        Me.nudDaysBeforeLetter4.Name = "nudDaysBeforeLetter4"
        Me.nudDaysBeforeLetter4.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudDaysBeforeLetter4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudDaysBeforeLetter4.TabIndex = 14
        Me.nudDaysBeforeLetter4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo2425.ToolTipText = "Select the number of days before sending out the pupil chase letter 4"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudDaysBeforeLetter4, UltraToolTipInfo2425)
        Me.nudDaysBeforeLetter4.Visible = False
        '
        'lblLetter1
        '
        Me.lblLetter1.Location = New System.Drawing.Point(11, 77)
        Me.lblLetter1.Name = "lblLetter1"
        Me.lblLetter1.Size = New System.Drawing.Size(176, 24)
        Me.lblLetter1.TabIndex = 4
        Me.lblLetter1.Text = "Days before sending out letter 1:"
        Me.lblLetter1.Visible = False
        '
        'lblLetter2
        '
        Me.lblLetter2.Location = New System.Drawing.Point(11, 109)
        Me.lblLetter2.Name = "lblLetter2"
        Me.lblLetter2.Size = New System.Drawing.Size(176, 24)
        Me.lblLetter2.TabIndex = 5
        Me.lblLetter2.Text = "Days before sending out letter 2:"
        Me.lblLetter2.Visible = False
        '
        'lblNoOfLetters
        '
        Me.lblNoOfLetters.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNoOfLetters.Location = New System.Drawing.Point(91, 45)
        Me.lblNoOfLetters.Name = "lblNoOfLetters"
        Me.lblNoOfLetters.Size = New System.Drawing.Size(96, 24)
        Me.lblNoOfLetters.TabIndex = 3
        Me.lblNoOfLetters.Text = "No of letters:"
        '
        'nudNoOfLetters
        '
        Me.nudNoOfLetters.Location = New System.Drawing.Point(187, 45)
        Me.nudNoOfLetters.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudNoOfLetters.Name = "nudNoOfLetters"
        Me.nudNoOfLetters.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudNoOfLetters, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudNoOfLetters.TabIndex = 0
        Me.nudNoOfLetters.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo2426.ToolTipText = "Select the number of pupil chase letters that can be sent"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudNoOfLetters, UltraToolTipInfo2426)
        '
        'ckbSendListDebtsSchools
        '
        Me.ckbSendListDebtsSchools.Location = New System.Drawing.Point(285, 149)
        Me.ckbSendListDebtsSchools.Name = "ckbSendListDebtsSchools"
        Me.ckbSendListDebtsSchools.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ckbSendListDebtsSchools.Size = New System.Drawing.Size(232, 24)
        Me.ckbSendListDebtsSchools.TabIndex = 7
        Me.ckbSendListDebtsSchools.Text = "Send list of outstanding debts to Schools"
        UltraToolTipInfo2427.ToolTipText = "Tick to send the list of outstanding debts to schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ckbSendListDebtsSchools, UltraToolTipInfo2427)
        '
        'lblLetter4
        '
        Me.lblLetter4.Location = New System.Drawing.Point(11, 173)
        Me.lblLetter4.Name = "lblLetter4"
        Me.lblLetter4.Size = New System.Drawing.Size(176, 24)
        Me.lblLetter4.TabIndex = 15
        Me.lblLetter4.Text = "Days before sending out letter 4:"
        Me.lblLetter4.Visible = False
        '
        'nudDaysBeforeLetter3
        '
        Me.nudDaysBeforeLetter3.Location = New System.Drawing.Point(187, 141)
        Me.nudDaysBeforeLetter3.Name = "nudDaysBeforeLetter3"
        Me.nudDaysBeforeLetter3.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudDaysBeforeLetter3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudDaysBeforeLetter3.TabIndex = 12
        Me.nudDaysBeforeLetter3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo2428.ToolTipText = "Select the number of days before sending out the pupil chase letter 3"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudDaysBeforeLetter3, UltraToolTipInfo2428)
        Me.nudDaysBeforeLetter3.Visible = False
        '
        'lblLetter3
        '
        Me.lblLetter3.Location = New System.Drawing.Point(11, 141)
        Me.lblLetter3.Name = "lblLetter3"
        Me.lblLetter3.Size = New System.Drawing.Size(176, 24)
        Me.lblLetter3.TabIndex = 13
        Me.lblLetter3.Text = "Days before sending out letter 3:"
        Me.lblLetter3.Visible = False
        '
        'lblTeacherSchoolLetter
        '
        Me.lblTeacherSchoolLetter.Location = New System.Drawing.Point(285, 205)
        Me.lblTeacherSchoolLetter.Name = "lblTeacherSchoolLetter"
        Me.lblTeacherSchoolLetter.Size = New System.Drawing.Size(248, 16)
        Me.lblTeacherSchoolLetter.TabIndex = 17
        Me.lblTeacherSchoolLetter.Text = "Produce Teacher/School letters with letter no:"
        '
        'lblIssueChaseLetters
        '
        Me.lblIssueChaseLetters.Location = New System.Drawing.Point(285, 85)
        Me.lblIssueChaseLetters.Name = "lblIssueChaseLetters"
        Me.lblIssueChaseLetters.Size = New System.Drawing.Size(256, 44)
        Me.lblIssueChaseLetters.TabIndex = 9
        Me.lblIssueChaseLetters.Text = "Enter the amount of outstanding debt above which you want to progress chase lette" &
    "rs."
        '
        'nudDaysBeforeLetter2
        '
        Me.nudDaysBeforeLetter2.Location = New System.Drawing.Point(187, 109)
        Me.nudDaysBeforeLetter2.Name = "nudDaysBeforeLetter2"
        Me.nudDaysBeforeLetter2.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudDaysBeforeLetter2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudDaysBeforeLetter2.TabIndex = 1
        Me.nudDaysBeforeLetter2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo2429.ToolTipText = "Select the number of days before sending out the pupil chase letter 2"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudDaysBeforeLetter2, UltraToolTipInfo2429)
        Me.nudDaysBeforeLetter2.Visible = False
        '
        'nudDaysBeforeLetter1
        '
        Me.nudDaysBeforeLetter1.Location = New System.Drawing.Point(187, 77)
        Me.nudDaysBeforeLetter1.Name = "nudDaysBeforeLetter1"
        Me.nudDaysBeforeLetter1.Size = New System.Drawing.Size(56, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nudDaysBeforeLetter1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudDaysBeforeLetter1.TabIndex = 2
        Me.nudDaysBeforeLetter1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        UltraToolTipInfo2430.ToolTipText = "Select the number of days before sending out the pupil chase letter 1"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudDaysBeforeLetter1, UltraToolTipInfo2430)
        Me.nudDaysBeforeLetter1.Visible = False
        '
        'ckbSendListDebtsTeachers
        '
        Me.ckbSendListDebtsTeachers.Location = New System.Drawing.Point(285, 125)
        Me.ckbSendListDebtsTeachers.Name = "ckbSendListDebtsTeachers"
        Me.ckbSendListDebtsTeachers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ckbSendListDebtsTeachers.Size = New System.Drawing.Size(240, 24)
        Me.ckbSendListDebtsTeachers.TabIndex = 6
        Me.ckbSendListDebtsTeachers.Text = "Send list of outstanding debts to Teachers"
        UltraToolTipInfo2431.ToolTipText = "Tick to send the list of outstanding debts to teachers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ckbSendListDebtsTeachers, UltraToolTipInfo2431)
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.chkHideLookedAfterChildNamesOnInvoices)
        Me.UltraTabPageControl8.Controls.Add(Me.chkIncludeVenueOnInvoice)
        Me.UltraTabPageControl8.Controls.Add(Me.chkUseSubjectOnParentInvoice)
        Me.UltraTabPageControl8.Controls.Add(Me.curPayerInvoiceMethodAdjustment)
        Me.UltraTabPageControl8.Controls.Add(Me.lblPayerInvoiceMethodAdjustment)
        Me.UltraTabPageControl8.Controls.Add(Me.chkSupportInvoiceRemissionLines)
        Me.UltraTabPageControl8.Controls.Add(Me.chkIncTeacherOnParentInvoice)
        Me.UltraTabPageControl8.Controls.Add(Me.txtDirectInvoiceTitle)
        Me.UltraTabPageControl8.Controls.Add(Me.lblInvoiceTitle)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-5455, -5417)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(900, 425)
        '
        'chkHideLookedAfterChildNamesOnInvoices
        '
        Me.chkHideLookedAfterChildNamesOnInvoices.BackColor = System.Drawing.Color.Transparent
        Me.chkHideLookedAfterChildNamesOnInvoices.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHideLookedAfterChildNamesOnInvoices.Location = New System.Drawing.Point(7, 185)
        Me.chkHideLookedAfterChildNamesOnInvoices.Name = "chkHideLookedAfterChildNamesOnInvoices"
        Me.chkHideLookedAfterChildNamesOnInvoices.Size = New System.Drawing.Size(260, 23)
        Me.chkHideLookedAfterChildNamesOnInvoices.TabIndex = 27
        Me.chkHideLookedAfterChildNamesOnInvoices.Text = "Hide Looked After Child Names on Invoices"
        UltraToolTipInfo2432.ToolTipText = "Tick to include the teacher's name on the invoice"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkHideLookedAfterChildNamesOnInvoices, UltraToolTipInfo2432)
        '
        'chkIncludeVenueOnInvoice
        '
        Me.chkIncludeVenueOnInvoice.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeVenueOnInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeVenueOnInvoice.Location = New System.Drawing.Point(7, 126)
        Me.chkIncludeVenueOnInvoice.Name = "chkIncludeVenueOnInvoice"
        Me.chkIncludeVenueOnInvoice.Size = New System.Drawing.Size(260, 23)
        Me.chkIncludeVenueOnInvoice.TabIndex = 26
        Me.chkIncludeVenueOnInvoice.Text = "Include Venue on Invoice"
        UltraToolTipInfo2433.ToolTipText = "Tick to include the venue information on the invoice"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeVenueOnInvoice, UltraToolTipInfo2433)
        '
        'chkUseSubjectOnParentInvoice
        '
        Me.chkUseSubjectOnParentInvoice.BackColor = System.Drawing.Color.Transparent
        Me.chkUseSubjectOnParentInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseSubjectOnParentInvoice.Location = New System.Drawing.Point(7, 156)
        Me.chkUseSubjectOnParentInvoice.Name = "chkUseSubjectOnParentInvoice"
        Me.chkUseSubjectOnParentInvoice.Size = New System.Drawing.Size(311, 23)
        Me.chkUseSubjectOnParentInvoice.TabIndex = 25
        Me.chkUseSubjectOnParentInvoice.Text = "Replace Activity Plan description with Subject on Invoice"
        UltraToolTipInfo2434.ToolTipText = "Tick to replace the Activity Plan description with the Subject on the invoice"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseSubjectOnParentInvoice, UltraToolTipInfo2434)
        '
        'curPayerInvoiceMethodAdjustment
        '
        Me.curPayerInvoiceMethodAdjustment.Location = New System.Drawing.Point(156, 215)
        Me.curPayerInvoiceMethodAdjustment.MaskInput = "£nnn.nn"
        Me.curPayerInvoiceMethodAdjustment.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curPayerInvoiceMethodAdjustment.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147352576})
        Me.curPayerInvoiceMethodAdjustment.Name = "curPayerInvoiceMethodAdjustment"
        Me.curPayerInvoiceMethodAdjustment.Size = New System.Drawing.Size(65, 21)
        Me.curPayerInvoiceMethodAdjustment.TabIndex = 24
        UltraToolTipInfo2435.ToolTipTextFormatted = "Enter the amount to charge or<br/>discount if the invoices are&edsp;<br/>sent" &
    " out via emails or post."
        UltraToolTipInfo2435.ToolTipTitle = "Invoice Method Adjustment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curPayerInvoiceMethodAdjustment, UltraToolTipInfo2435)
        '
        'lblPayerInvoiceMethodAdjustment
        '
        Me.lblPayerInvoiceMethodAdjustment.Location = New System.Drawing.Point(7, 220)
        Me.lblPayerInvoiceMethodAdjustment.Name = "lblPayerInvoiceMethodAdjustment"
        Me.lblPayerInvoiceMethodAdjustment.Size = New System.Drawing.Size(143, 17)
        Me.lblPayerInvoiceMethodAdjustment.TabIndex = 23
        Me.lblPayerInvoiceMethodAdjustment.Text = "Invoice Method Adjustment"
        UltraToolTipInfo2436.ToolTipTextFormatted = "Enter the amount to charge or<br/>discount if the invoices are&edsp;<br/>sent" &
    " out via emails or post."
        UltraToolTipInfo2436.ToolTipTitle = "Invoice Method Adjustment"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPayerInvoiceMethodAdjustment, UltraToolTipInfo2436)
        '
        'chkSupportInvoiceRemissionLines
        '
        Me.chkSupportInvoiceRemissionLines.BackColor = System.Drawing.Color.Transparent
        Me.chkSupportInvoiceRemissionLines.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSupportInvoiceRemissionLines.Location = New System.Drawing.Point(7, 67)
        Me.chkSupportInvoiceRemissionLines.Name = "chkSupportInvoiceRemissionLines"
        Me.chkSupportInvoiceRemissionLines.Size = New System.Drawing.Size(260, 24)
        Me.chkSupportInvoiceRemissionLines.TabIndex = 20
        Me.chkSupportInvoiceRemissionLines.Text = "Include a line on the invoice for each remission"
        UltraToolTipInfo2437.ToolTipText = "Tick to include a line on the invoice for each remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSupportInvoiceRemissionLines, UltraToolTipInfo2437)
        '
        'chkIncTeacherOnParentInvoice
        '
        Me.chkIncTeacherOnParentInvoice.BackColor = System.Drawing.Color.Transparent
        Me.chkIncTeacherOnParentInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncTeacherOnParentInvoice.Location = New System.Drawing.Point(7, 97)
        Me.chkIncTeacherOnParentInvoice.Name = "chkIncTeacherOnParentInvoice"
        Me.chkIncTeacherOnParentInvoice.Size = New System.Drawing.Size(260, 23)
        Me.chkIncTeacherOnParentInvoice.TabIndex = 21
        Me.chkIncTeacherOnParentInvoice.Text = "Include Teacher Name on Invoice"
        UltraToolTipInfo2438.ToolTipText = "Tick to include the teacher's name on the invoice"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncTeacherOnParentInvoice, UltraToolTipInfo2438)
        '
        'txtDirectInvoiceTitle
        '
        Me.txtDirectInvoiceTitle.Location = New System.Drawing.Point(7, 37)
        Me.txtDirectInvoiceTitle.Name = "txtDirectInvoiceTitle"
        Me.txtDirectInvoiceTitle.Size = New System.Drawing.Size(324, 21)
        Me.txtDirectInvoiceTitle.TabIndex = 9
        UltraToolTipInfo2439.ToolTipText = "Enter the default invoice title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDirectInvoiceTitle, UltraToolTipInfo2439)
        '
        'lblInvoiceTitle
        '
        Me.lblInvoiceTitle.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceTitle.Location = New System.Drawing.Point(4, 20)
        Me.lblInvoiceTitle.Name = "lblInvoiceTitle"
        Me.lblInvoiceTitle.Size = New System.Drawing.Size(110, 24)
        Me.lblInvoiceTitle.TabIndex = 10
        Me.lblInvoiceTitle.Text = "Default Invoice Title:"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.chkBillByRequirement)
        Me.UltraTabPageControl4.Controls.Add(Me.chkUseExternalDebt)
        Me.UltraTabPageControl4.Controls.Add(Me.chkAlternativeDDRate)
        Me.UltraTabPageControl4.Controls.Add(Me.chkChargeShortDsc)
        Me.UltraTabPageControl4.Controls.Add(Me.chkFundingShortDsc)
        Me.UltraTabPageControl4.Controls.Add(Me.chkDefaultBank)
        Me.UltraTabPageControl4.Controls.Add(Me.cbxBank)
        Me.UltraTabPageControl4.Controls.Add(Me.lblBank)
        Me.UltraTabPageControl4.Controls.Add(Me.chkDetailedAllocation)
        Me.UltraTabPageControl4.Controls.Add(Me.chkTuitionCredit)
        Me.UltraTabPageControl4.Controls.Add(Me.chkUseActivityRateLedgerCode)
        Me.UltraTabPageControl4.Controls.Add(Me.chkUseActivityRateRules)
        Me.UltraTabPageControl4.Controls.Add(Me.chkUseInvoiceSets)
        Me.UltraTabPageControl4.Controls.Add(Me.chkUseCreditReasons)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl4.Controls.Add(Me.cbxWriteOffExpense)
        Me.UltraTabPageControl4.Controls.Add(Me.txtFinancialControllerName)
        Me.UltraTabPageControl4.Controls.Add(Me.lblWriteOffExpense)
        Me.UltraTabPageControl4.Controls.Add(Me.txtPaymentPeriod)
        Me.UltraTabPageControl4.Controls.Add(Me.chkAllowNegativePostings)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(904, 451)
        '
        'chkBillByRequirement
        '
        Me.chkBillByRequirement.BackColor = System.Drawing.Color.Transparent
        Me.chkBillByRequirement.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkBillByRequirement.Location = New System.Drawing.Point(175, 206)
        Me.chkBillByRequirement.Name = "chkBillByRequirement"
        Me.chkBillByRequirement.Size = New System.Drawing.Size(205, 14)
        Me.chkBillByRequirement.TabIndex = 148
        Me.chkBillByRequirement.Text = "Bill By Resource Requirement"
        UltraToolTipInfo2440.ToolTipText = "Tick to use credit reasons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkBillByRequirement, UltraToolTipInfo2440)
        '
        'chkUseExternalDebt
        '
        Me.chkUseExternalDebt.Location = New System.Drawing.Point(411, 286)
        Me.chkUseExternalDebt.Name = "chkUseExternalDebt"
        Me.chkUseExternalDebt.Size = New System.Drawing.Size(260, 20)
        Me.chkUseExternalDebt.TabIndex = 147
        Me.chkUseExternalDebt.Text = "Use External Debt"
        UltraToolTipInfo2441.ToolTipText = "Tick to use external debt"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseExternalDebt, UltraToolTipInfo2441)
        '
        'chkAlternativeDDRate
        '
        Me.chkAlternativeDDRate.BackColor = System.Drawing.Color.Transparent
        Me.chkAlternativeDDRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAlternativeDDRate.Location = New System.Drawing.Point(411, 262)
        Me.chkAlternativeDDRate.Name = "chkAlternativeDDRate"
        Me.chkAlternativeDDRate.Size = New System.Drawing.Size(260, 14)
        Me.chkAlternativeDDRate.TabIndex = 146
        Me.chkAlternativeDDRate.Text = "Use Alternative Direct Debit Rate"
        UltraToolTipInfo2442.ToolTipText = "Tick to use alternative direct debit rate"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAlternativeDDRate, UltraToolTipInfo2442)
        '
        'chkChargeShortDsc
        '
        Me.chkChargeShortDsc.BackColor = System.Drawing.Color.Transparent
        Me.chkChargeShortDsc.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkChargeShortDsc.Location = New System.Drawing.Point(411, 233)
        Me.chkChargeShortDsc.Name = "chkChargeShortDsc"
        Me.chkChargeShortDsc.Size = New System.Drawing.Size(260, 14)
        Me.chkChargeShortDsc.TabIndex = 145
        Me.chkChargeShortDsc.Text = "Use Charge Short Description"
        UltraToolTipInfo2443.ToolTipText = "Tick to use charge short descriptions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChargeShortDsc, UltraToolTipInfo2443)
        '
        'chkFundingShortDsc
        '
        Me.chkFundingShortDsc.BackColor = System.Drawing.Color.Transparent
        Me.chkFundingShortDsc.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFundingShortDsc.Location = New System.Drawing.Point(411, 206)
        Me.chkFundingShortDsc.Name = "chkFundingShortDsc"
        Me.chkFundingShortDsc.Size = New System.Drawing.Size(260, 14)
        Me.chkFundingShortDsc.TabIndex = 144
        Me.chkFundingShortDsc.Text = "Use Charge Category Short Description"
        UltraToolTipInfo2444.ToolTipText = "Tick to use charge category short descriptions"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkFundingShortDsc, UltraToolTipInfo2444)
        '
        'chkDefaultBank
        '
        Me.chkDefaultBank.Location = New System.Drawing.Point(175, 370)
        Me.chkDefaultBank.Name = "chkDefaultBank"
        Me.chkDefaultBank.Size = New System.Drawing.Size(147, 20)
        Me.chkDefaultBank.TabIndex = 143
        Me.chkDefaultBank.Text = "Use Default Bank"
        UltraToolTipInfo2445.ToolTipText = "Tick to use a default bank"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDefaultBank, UltraToolTipInfo2445)
        '
        'cbxBank
        '
        Me.cbxBank.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxBank.LimitToList = True
        Me.cbxBank.Location = New System.Drawing.Point(175, 396)
        Me.cbxBank.MaxDropDownItems = 10
        Me.cbxBank.Name = "cbxBank"
        Me.cbxBank.Size = New System.Drawing.Size(205, 22)
        Me.cbxBank.TabIndex = 142
        UltraToolTipInfo2446.ToolTipText = "Select the relevant default bank from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBank, UltraToolTipInfo2446)
        Me.cbxBank.Visible = False
        '
        'lblBank
        '
        Appearance49.TextHAlignAsString = "Right"
        Me.lblBank.Appearance = Appearance49
        Me.lblBank.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBank.Location = New System.Drawing.Point(56, 400)
        Me.lblBank.Name = "lblBank"
        Me.lblBank.Size = New System.Drawing.Size(113, 18)
        Me.lblBank.TabIndex = 141
        Me.lblBank.Text = "Default Bank:"
        Me.lblBank.Visible = False
        '
        'chkDetailedAllocation
        '
        Me.chkDetailedAllocation.Location = New System.Drawing.Point(175, 344)
        Me.chkDetailedAllocation.Name = "chkDetailedAllocation"
        Me.chkDetailedAllocation.Size = New System.Drawing.Size(147, 20)
        Me.chkDetailedAllocation.TabIndex = 140
        Me.chkDetailedAllocation.Text = "Use Detailed Allocation"
        UltraToolTipInfo2447.ToolTipText = "Tick to use detailed allocation"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDetailedAllocation, UltraToolTipInfo2447)
        '
        'chkTuitionCredit
        '
        Me.chkTuitionCredit.Location = New System.Drawing.Point(175, 316)
        Me.chkTuitionCredit.Name = "chkTuitionCredit"
        Me.chkTuitionCredit.Size = New System.Drawing.Size(120, 20)
        Me.chkTuitionCredit.TabIndex = 139
        Me.chkTuitionCredit.Text = "Use Tuition Credit"
        UltraToolTipInfo2448.ToolTipText = "Tick to use tuition credit"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTuitionCredit, UltraToolTipInfo2448)
        '
        'chkUseActivityRateLedgerCode
        '
        Me.chkUseActivityRateLedgerCode.Location = New System.Drawing.Point(175, 287)
        Me.chkUseActivityRateLedgerCode.Name = "chkUseActivityRateLedgerCode"
        Me.chkUseActivityRateLedgerCode.Size = New System.Drawing.Size(307, 20)
        Me.chkUseActivityRateLedgerCode.TabIndex = 138
        Me.chkUseActivityRateLedgerCode.Text = "Use Activity Rate Ledger Code"
        UltraToolTipInfo2449.ToolTipText = "Tick to use activity rate ledger code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseActivityRateLedgerCode, UltraToolTipInfo2449)
        '
        'chkUseActivityRateRules
        '
        Me.chkUseActivityRateRules.BackColor = System.Drawing.Color.Transparent
        Me.chkUseActivityRateRules.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseActivityRateRules.Location = New System.Drawing.Point(175, 261)
        Me.chkUseActivityRateRules.Name = "chkUseActivityRateRules"
        Me.chkUseActivityRateRules.Size = New System.Drawing.Size(260, 14)
        Me.chkUseActivityRateRules.TabIndex = 137
        Me.chkUseActivityRateRules.Text = "Use Activity Rate Rules"
        UltraToolTipInfo2450.ToolTipText = "Tick to use activity rate rules"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseActivityRateRules, UltraToolTipInfo2450)
        '
        'chkUseInvoiceSets
        '
        Me.chkUseInvoiceSets.BackColor = System.Drawing.Color.Transparent
        Me.chkUseInvoiceSets.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseInvoiceSets.Location = New System.Drawing.Point(175, 233)
        Me.chkUseInvoiceSets.Name = "chkUseInvoiceSets"
        Me.chkUseInvoiceSets.Size = New System.Drawing.Size(260, 14)
        Me.chkUseInvoiceSets.TabIndex = 136
        Me.chkUseInvoiceSets.Text = "Use Invoice Sets"
        UltraToolTipInfo2451.ToolTipText = "Tick to use invoice sets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseInvoiceSets, UltraToolTipInfo2451)
        '
        'chkUseCreditReasons
        '
        Me.chkUseCreditReasons.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCreditReasons.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseCreditReasons.Location = New System.Drawing.Point(411, 314)
        Me.chkUseCreditReasons.Name = "chkUseCreditReasons"
        Me.chkUseCreditReasons.Size = New System.Drawing.Size(260, 14)
        Me.chkUseCreditReasons.TabIndex = 135
        Me.chkUseCreditReasons.Text = "Use Credit Reasons"
        UltraToolTipInfo2452.ToolTipText = "Tick to use credit reasons"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseCreditReasons, UltraToolTipInfo2452)
        '
        'UltraLabel2
        '
        Appearance50.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance50
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(41, 64)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(128, 23)
        Me.UltraLabel2.TabIndex = 33
        Me.UltraLabel2.Text = "Financial Controller:"
        '
        'cbxWriteOffExpense
        '
        Me.cbxWriteOffExpense.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxWriteOffExpense.LimitToList = True
        Me.cbxWriteOffExpense.Location = New System.Drawing.Point(175, 169)
        Me.cbxWriteOffExpense.MaxDropDownItems = 10
        Me.cbxWriteOffExpense.Name = "cbxWriteOffExpense"
        Me.cbxWriteOffExpense.Size = New System.Drawing.Size(205, 22)
        Me.cbxWriteOffExpense.TabIndex = 133
        UltraToolTipInfo2453.ToolTipText = "Select the relevant write off expense from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxWriteOffExpense, UltraToolTipInfo2453)
        Me.cbxWriteOffExpense.Visible = False
        '
        'txtFinancialControllerName
        '
        Me.txtFinancialControllerName.AllowSwitch = False
        Me.txtFinancialControllerName.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.txtFinancialControllerName.FirstName = Nothing
        Me.txtFinancialControllerName.LastName = Nothing
        Me.txtFinancialControllerName.Location = New System.Drawing.Point(175, 61)
        Me.txtFinancialControllerName.MiddleName = Nothing
        Me.txtFinancialControllerName.Name = "txtFinancialControllerName"
        Me.txtFinancialControllerName.PupilDOBRequiredForExternalLookup = False
        Me.txtFinancialControllerName.Size = New System.Drawing.Size(136, 22)
        Me.txtFinancialControllerName.TabIndex = 32
        Me.txtFinancialControllerName.Title = Nothing
        UltraToolTipInfo2454.ToolTipTextFormatted = "Enter the financial controller information.<br/>Click the button with the three " &
    "dots on<br/>to allow you to specify details.<br/>"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFinancialControllerName, UltraToolTipInfo2454)
        Me.txtFinancialControllerName.UseExternalLookup = False
        Me.txtFinancialControllerName.UseTitle = True
        '
        'lblWriteOffExpense
        '
        Appearance51.TextHAlignAsString = "Right"
        Me.lblWriteOffExpense.Appearance = Appearance51
        Me.lblWriteOffExpense.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblWriteOffExpense.Location = New System.Drawing.Point(56, 173)
        Me.lblWriteOffExpense.Name = "lblWriteOffExpense"
        Me.lblWriteOffExpense.Size = New System.Drawing.Size(113, 18)
        Me.lblWriteOffExpense.TabIndex = 132
        Me.lblWriteOffExpense.Text = "Write Off Expense:"
        Me.lblWriteOffExpense.Visible = False
        '
        'txtPaymentPeriod
        '
        Me.txtPaymentPeriod.Location = New System.Drawing.Point(175, 89)
        Me.txtPaymentPeriod.MaskInput = "nnn"
        Me.txtPaymentPeriod.Name = "txtPaymentPeriod"
        Me.txtPaymentPeriod.Size = New System.Drawing.Size(53, 21)
        Me.txtPaymentPeriod.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtPaymentPeriod.TabIndex = 31
        UltraToolTipInfo2455.ToolTipText = "Select the payment period in days"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaymentPeriod, UltraToolTipInfo2455)
        '
        'chkAllowNegativePostings
        '
        Me.chkAllowNegativePostings.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowNegativePostings.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAllowNegativePostings.Location = New System.Drawing.Point(175, 140)
        Me.chkAllowNegativePostings.Name = "chkAllowNegativePostings"
        Me.chkAllowNegativePostings.Size = New System.Drawing.Size(260, 14)
        Me.chkAllowNegativePostings.TabIndex = 134
        Me.chkAllowNegativePostings.Text = "Allow Negative Postings"
        UltraToolTipInfo2456.ToolTipText = "Tick to allow negative postings"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAllowNegativePostings, UltraToolTipInfo2456)
        '
        'UltraLabel1
        '
        Appearance52.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance52
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(41, 93)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(128, 23)
        Me.UltraLabel1.TabIndex = 30
        Me.UltraLabel1.Text = "Payment Period (days):"
        '
        'tpNonDirectBilling
        '
        Me.tpNonDirectBilling.Controls.Add(Me.chkIncPupilNamesOnSubsidy)
        Me.tpNonDirectBilling.Controls.Add(Me.gbxSchoolChaseLetters)
        Me.tpNonDirectBilling.Controls.Add(Me.txtSchoolInvoiceTitle)
        Me.tpNonDirectBilling.Controls.Add(Me.chkIncSerialNoOnSchoolBilling)
        Me.tpNonDirectBilling.Controls.Add(Me.chkIncRefIdOnSchoolBilling)
        Me.tpNonDirectBilling.Controls.Add(Me.UltraLabel3)
        Me.tpNonDirectBilling.Controls.Add(Me.chkincNonDeliveredZeroChargeItemsOnSchoolInvoices)
        Me.tpNonDirectBilling.Controls.Add(Me.chkincTeacherNameOnSchoolInvoices)
        Me.tpNonDirectBilling.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpNonDirectBilling.Name = "tpNonDirectBilling"
        Me.tpNonDirectBilling.Size = New System.Drawing.Size(904, 451)
        '
        'chkIncPupilNamesOnSubsidy
        '
        Me.chkIncPupilNamesOnSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkIncPupilNamesOnSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncPupilNamesOnSubsidy.Checked = True
        Me.chkIncPupilNamesOnSubsidy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncPupilNamesOnSubsidy.Location = New System.Drawing.Point(54, 230)
        Me.chkIncPupilNamesOnSubsidy.Name = "chkIncPupilNamesOnSubsidy"
        Me.chkIncPupilNamesOnSubsidy.Size = New System.Drawing.Size(260, 14)
        Me.chkIncPupilNamesOnSubsidy.TabIndex = 28
        Me.chkIncPupilNamesOnSubsidy.Text = "Include Pupil Names for Subsidy on Invoices"
        '
        'gbxSchoolChaseLetters
        '
        Me.gbxSchoolChaseLetters.Controls.Add(Me.txtSchoolChaseValue)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.txtSchoolIssueValue)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolIssueLetters)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolIssueChaseLetters)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.nudSchoolDaysBeforeLetter4)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolLetter1)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolLetter2)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolNoOfLetters)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.nudSchoolNoOfLetters)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolLetter4)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.nudSchoolDaysBeforeLetter3)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.lblSchoolLetter3)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.nudSchoolDaysBeforeLetter2)
        Me.gbxSchoolChaseLetters.Controls.Add(Me.nudSchoolDaysBeforeLetter1)
        Me.gbxSchoolChaseLetters.Location = New System.Drawing.Point(406, 41)
        Me.gbxSchoolChaseLetters.Name = "gbxSchoolChaseLetters"
        Me.gbxSchoolChaseLetters.Size = New System.Drawing.Size(366, 277)
        Me.gbxSchoolChaseLetters.TabIndex = 27
        Me.gbxSchoolChaseLetters.Text = "School Chase Letters"
        '
        'txtSchoolChaseValue
        '
        Me.txtSchoolChaseValue.Location = New System.Drawing.Point(252, 222)
        Me.txtSchoolChaseValue.MaskInput = "{currency:3.2}"
        Me.txtSchoolChaseValue.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.txtSchoolChaseValue.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSchoolChaseValue.Name = "txtSchoolChaseValue"
        Me.txtSchoolChaseValue.Size = New System.Drawing.Size(54, 21)
        Me.txtSchoolChaseValue.TabIndex = 29
    End Sub

End Class
