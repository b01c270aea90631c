Partial Class frmParameterFinance
    Inherits Tortenix.Dashboard.frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()


        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the general enrolment fee amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the text to accompany the general enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include a general enrolment fee for the first term of the first school o" &
        "r centre activity, group membership or subscription", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply remission discount before calculating the subsidy amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the percentage of the term length", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to charge half term price when pupil starts earlier than the percentage ente" &
        "red, of the term length", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the percentage of the term length", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to charge half term price when pupil starts later than the percentage entered" &
        ", of the term length", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to print the first invoice where the charge is paid with an application", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to apply the school enrolment remission if it is 100% remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to apply the school enrolment remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to not apply the school enrolment remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the school enrolment fee amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the text to accompany the school enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include a school enrolment fee for the first term of the first activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include a school enrolment fee for the first of each activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include no school enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fifth (or more) activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fourth activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the third activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the second activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the first activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge only for the single highest school charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge for each activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the centre enrolment fee amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the text to accompany the centre enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include a centre enrolment fee for the first term of the first activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include a centre enrolment fee for the first of each activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include no centre enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to apply the centre enrolment remission if it is 100% remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to apply the centre enrolment remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        UltraToolTipInfo11.ToolTipText = "Enter the general enrolment fee amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curGeneralEnrolmentFee, UltraToolTipInfo11)
        '
        'txtGeneralEnrolmentText
        '
        Me.txtGeneralEnrolmentText.Location = New System.Drawing.Point(140, 104)
        Me.txtGeneralEnrolmentText.Name = "txtGeneralEnrolmentText"
        Me.txtGeneralEnrolmentText.Size = New System.Drawing.Size(151, 21)
        Me.txtGeneralEnrolmentText.TabIndex = 6
        UltraToolTipInfo12.ToolTipText = "Enter the text to accompany the general enrolment fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGeneralEnrolmentText, UltraToolTipInfo12)
        '
        'rbGeneralEnrolmentFeeFirstTermOfFirstLesson
        '
        Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson.Location = New System.Drawing.Point(9, 47)
        Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson.Name = "rbGeneralEnrolmentFeeFirstTermOfFirstLesson"
        Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson.Size = New System.Drawing.Size(423, 34)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson.TabIndex = 2
        Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson.Text = "Enrolment fee for first term of first school or centre activity, group membership " &
    "or subscription"
        UltraToolTipInfo13.ToolTipText = "Select to include a general enrolment fee for the first term of the first school o" &
    "r centre activity, group membership or subscription"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbGeneralEnrolmentFeeFirstTermOfFirstLesson, UltraToolTipInfo13)
        '
        'rbGeneralNoEnrolmentFee
        '
        Me.rbGeneralNoEnrolmentFee.Checked = True
        Me.rbGeneralNoEnrolmentFee.Location = New System.Drawing.Point(9, 20)
        Me.rbGeneralNoEnrolmentFee.Name = "rbGeneralNoEnrolmentFee"
        Me.rbGeneralNoEnrolmentFee.Size = New System.Drawing.Size(184, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbGeneralNoEnrolmentFee, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbGeneralNoEnrolmentFee.TabIndex = 0
        Me.rbGeneralNoEnrolmentFee.TabStop = True
        Me.rbGeneralNoEnrolmentFee.Text = "No enrolment fee"
        UltraToolTipInfo14.ToolTipTextFormatted = "Select to include no general enrolment fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbGeneralNoEnrolmentFee, UltraToolTipInfo14)
        '
        'lblGeneralEnrolmentFee
        '
        Me.lblGeneralEnrolmentFee.Location = New System.Drawing.Point(6, 107)
        Me.lblGeneralEnrolmentFee.Name = "lblGeneralEnrolmentFee"
        Me.lblGeneralEnrolmentFee.Size = New System.Drawing.Size(40, 24)
        Me.lblGeneralEnrolmentFee.TabIndex = 3
        Me.lblGeneralEnrolmentFee.Text = "Fee:"
        '
        'lblGeneralEnrolmentText
        '
        Me.lblGeneralEnrolmentText.Location = New System.Drawing.Point(100, 106)
        Me.lblGeneralEnrolmentText.Name = "lblGeneralEnrolmentText"
        Me.lblGeneralEnrolmentText.Size = New System.Drawing.Size(40, 23)
        Me.lblGeneralEnrolmentText.TabIndex = 5
        Me.lblGeneralEnrolmentText.Text = "Text:"
        '
        'chkCalculateRemissionBeforeSubsidy
        '
        Me.chkCalculateRemissionBeforeSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkCalculateRemissionBeforeSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCalculateRemissionBeforeSubsidy.Location = New System.Drawing.Point(8, 132)
        Me.chkCalculateRemissionBeforeSubsidy.Name = "chkCalculateRemissionBeforeSubsidy"
        Me.chkCalculateRemissionBeforeSubsidy.Size = New System.Drawing.Size(379, 24)
        Me.chkCalculateRemissionBeforeSubsidy.TabIndex = 21
        Me.chkCalculateRemissionBeforeSubsidy.Text = "Apply Remission discount before calculating subsidy amount"
        UltraToolTipInfo16.ToolTipText = "Tick to apply remission discount before calculating the subsidy amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCalculateRemissionBeforeSubsidy, UltraToolTipInfo16)
        '
        'txtEarlyFinishPercentage
        '
        Me.txtEarlyFinishPercentage.Location = New System.Drawing.Point(299, 105)
        Me.txtEarlyFinishPercentage.Name = "txtEarlyFinishPercentage"
        Me.txtEarlyFinishPercentage.Size = New System.Drawing.Size(32, 21)
        Me.txtEarlyFinishPercentage.TabIndex = 15
        UltraToolTipInfo17.ToolTipText = "Enter the percentage of the term length"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEarlyFinishPercentage, UltraToolTipInfo17)
        '
        'chkEarlyFinishDiscount
        '
        Me.chkEarlyFinishDiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkEarlyFinishDiscount.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEarlyFinishDiscount.Location = New System.Drawing.Point(8, 103)
        Me.chkEarlyFinishDiscount.Name = "chkEarlyFinishDiscount"
        Me.chkEarlyFinishDiscount.Size = New System.Drawing.Size(312, 24)
        Me.chkEarlyFinishDiscount.TabIndex = 14
        Me.chkEarlyFinishDiscount.Text = "Charge half term price when pupil finishes earlier than"
        UltraToolTipInfo18.ToolTipText = "Tick to charge half term price when pupil starts earlier than the percentage ente" &
    "red, of the term length"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkEarlyFinishDiscount, UltraToolTipInfo18)
        '
        'Label28
        '
        Appearance49.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Appearance = Appearance49
        Me.Label28.Location = New System.Drawing.Point(331, 109)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(89, 24)
        Me.Label28.TabIndex = 16
        Me.Label28.Text = "% of term length"
        '
        'txtTermPercentage
        '
        Me.txtTermPercentage.Location = New System.Drawing.Point(299, 77)
        Me.txtTermPercentage.Name = "txtTermPercentage"
        Me.txtTermPercentage.Size = New System.Drawing.Size(32, 21)
        Me.txtTermPercentage.TabIndex = 12
        UltraToolTipInfo19.ToolTipText = "Enter the percentage of the term length"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTermPercentage, UltraToolTipInfo19)
        '
        'chkLateStartDiscount
        '
        Appearance50.BackColor = System.Drawing.Color.Transparent
        Me.chkLateStartDiscount.Appearance = Appearance50
        Me.chkLateStartDiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkLateStartDiscount.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkLateStartDiscount.Location = New System.Drawing.Point(8, 74)
        Me.chkLateStartDiscount.Name = "chkLateStartDiscount"
        Me.chkLateStartDiscount.Size = New System.Drawing.Size(272, 24)
        Me.chkLateStartDiscount.TabIndex = 11
        Me.chkLateStartDiscount.Text = "Charge half term price when pupil starts later than"
        UltraToolTipInfo20.ToolTipText = "Tick to charge half term price when pupil starts later than the percentage entered" &
    ", of the term length"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkLateStartDiscount, UltraToolTipInfo20)
        '
        'ckbPrintApplicationInvoice
        '
        Me.ckbPrintApplicationInvoice.BackColor = System.Drawing.Color.Transparent
        Me.ckbPrintApplicationInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.ckbPrintApplicationInvoice.Location = New System.Drawing.Point(8, 45)
        Me.ckbPrintApplicationInvoice.Name = "ckbPrintApplicationInvoice"
        Me.ckbPrintApplicationInvoice.Size = New System.Drawing.Size(440, 24)
        Me.ckbPrintApplicationInvoice.TabIndex = 10
        Me.ckbPrintApplicationInvoice.Text = "Print First Invoice where charge paid with application"
        UltraToolTipInfo21.ToolTipText = "Tick to print the first invoice where the charge is paid with an application"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ckbPrintApplicationInvoice, UltraToolTipInfo21)
        '
        'lblTermLength
        '
        Me.lblTermLength.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTermLength.Location = New System.Drawing.Point(331, 81)
        Me.lblTermLength.Name = "lblTermLength"
        Me.lblTermLength.Size = New System.Drawing.Size(89, 24)
        Me.lblTermLength.TabIndex = 13
        Me.lblTermLength.Text = "% of term length"
        '
        'tpSchools
        '
        Me.tpSchools.Controls.Add(Me.gbSchoolFunding)
        Me.tpSchools.Controls.Add(Me.gbSchoolEnrolmentRemission)
        Me.tpSchools.Controls.Add(Me.gbSchoolEnrolmentFee)
        Me.tpSchools.Controls.Add(Me.gbSchoolLessons)
        Me.tpSchools.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpSchools.Name = "tpSchools"
        Me.tpSchools.Size = New System.Drawing.Size(900, 425)
        '
        'gbSchoolFunding
        '
        Appearance51.BackColor = System.Drawing.Color.Transparent
        Me.gbSchoolFunding.Appearance = Appearance51
        Me.gbSchoolFunding.Controls.Add(Me.optSchoolFunding)
        Me.gbSchoolFunding.Location = New System.Drawing.Point(313, 320)
        Me.gbSchoolFunding.Name = "gbSchoolFunding"
        Me.gbSchoolFunding.Size = New System.Drawing.Size(308, 88)
        Me.gbSchoolFunding.TabIndex = 5
        Me.gbSchoolFunding.Text = "School Lesson Funding"
        '
        'optSchoolFunding
        '
        Me.optSchoolFunding.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSchoolFunding.CheckedIndex = 0
        ValueListItem1.DataValue = CType("S"c, Object)
        ValueListItem1.DisplayText = "Use School Funding"
        ValueListItem2.DataValue = CType("P"c, Object)
        ValueListItem2.DisplayText = "Use Pupil Funding"
        Me.optSchoolFunding.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optSchoolFunding.ItemSpacingVertical = 8
        Me.optSchoolFunding.Location = New System.Drawing.Point(20, 22)
        Me.optSchoolFunding.Name = "optSchoolFunding"
        Me.optSchoolFunding.Size = New System.Drawing.Size(200, 66)
        Me.optSchoolFunding.TabIndex = 16
        Me.optSchoolFunding.Text = "Use School Funding"
        UltraToolTipInfo22.ToolTipText = "Select the relevant charge type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optSchoolFunding, UltraToolTipInfo22)
        '
        'gbSchoolEnrolmentRemission
        '
        Appearance52.BackColor = System.Drawing.Color.Transparent
        Me.gbSchoolEnrolmentRemission.Appearance = Appearance52
        Me.gbSchoolEnrolmentRemission.Controls.Add(Me.rbSZeroEnrolment)
        Me.gbSchoolEnrolmentRemission.Controls.Add(Me.rbSApplyRemission)
        Me.gbSchoolEnrolmentRemission.Controls.Add(Me.rbSNoApplyRemission)
        Me.gbSchoolEnrolmentRemission.Location = New System.Drawing.Point(313, 191)
        Me.gbSchoolEnrolmentRemission.Name = "gbSchoolEnrolmentRemission"
        Me.gbSchoolEnrolmentRemission.Size = New System.Drawing.Size(308, 123)
        Me.gbSchoolEnrolmentRemission.TabIndex = 4
        Me.gbSchoolEnrolmentRemission.Text = "School Enrolment Remission"
        '
        'rbSZeroEnrolment
        '
        Me.rbSZeroEnrolment.Location = New System.Drawing.Point(20, 74)
        Me.rbSZeroEnrolment.Name = "rbSZeroEnrolment"
        Me.rbSZeroEnrolment.Size = New System.Drawing.Size(231, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSZeroEnrolment, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSZeroEnrolment.TabIndex = 2
        Me.rbSZeroEnrolment.Text = "Apply remission only if 100% remission"
        UltraToolTipInfo23.ToolTipText = "Select to apply the school enrolment remission if it is 100% remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSZeroEnrolment, UltraToolTipInfo23)
        Me.rbSZeroEnrolment.UseVisualStyleBackColor = False
        '
        'rbSApplyRemission
        '
        Me.rbSApplyRemission.Location = New System.Drawing.Point(20, 47)
        Me.rbSApplyRemission.Name = "rbSApplyRemission"
        Me.rbSApplyRemission.Size = New System.Drawing.Size(144, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSApplyRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSApplyRemission.TabIndex = 1
        Me.rbSApplyRemission.Text = "Apply remission"
        UltraToolTipInfo24.ToolTipText = "Select to apply the school enrolment remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSApplyRemission, UltraToolTipInfo24)
        Me.rbSApplyRemission.UseVisualStyleBackColor = False
        '
        'rbSNoApplyRemission
        '
        Me.rbSNoApplyRemission.Checked = True
        Me.rbSNoApplyRemission.Location = New System.Drawing.Point(20, 20)
        Me.rbSNoApplyRemission.Name = "rbSNoApplyRemission"
        Me.rbSNoApplyRemission.Size = New System.Drawing.Size(144, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSNoApplyRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSNoApplyRemission.TabIndex = 0
        Me.rbSNoApplyRemission.TabStop = True
        Me.rbSNoApplyRemission.Text = "Do not apply remission"
        UltraToolTipInfo26.ToolTipText = "Select to not apply the school enrolment remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSNoApplyRemission, UltraToolTipInfo26)
        Me.rbSNoApplyRemission.UseVisualStyleBackColor = False
        '
        'gbSchoolEnrolmentFee
        '
        Me.gbSchoolEnrolmentFee.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.curSchoolEnrolmentFee)
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.txtSchoolEnrolmentText)
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson)
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.rbSchoolEnrollmentForFirstTermOnly)
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.rbSchoolNoEnrolmentFee)
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.lblSchoolEnrolmentFee)
        Me.gbSchoolEnrolmentFee.Controls.Add(Me.lblSchoolEnrolmentText)
        Me.gbSchoolEnrolmentFee.Location = New System.Drawing.Point(313, 3)
        Me.gbSchoolEnrolmentFee.Name = "gbSchoolEnrolmentFee"
        Me.gbSchoolEnrolmentFee.Size = New System.Drawing.Size(308, 182)
        Me.gbSchoolEnrolmentFee.TabIndex = 2
        Me.gbSchoolEnrolmentFee.Text = "School Enrolment Fee"
        '
        'curSchoolEnrolmentFee
        '
        Me.curSchoolEnrolmentFee.Location = New System.Drawing.Point(46, 112)
        Me.curSchoolEnrolmentFee.MaskInput = "£nnn.nn"
        Me.curSchoolEnrolmentFee.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curSchoolEnrolmentFee.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.curSchoolEnrolmentFee.Name = "curSchoolEnrolmentFee"
        Me.curSchoolEnrolmentFee.Size = New System.Drawing.Size(56, 21)
        Me.curSchoolEnrolmentFee.TabIndex = 7
        UltraToolTipInfo27.ToolTipText = "Enter the school enrolment fee amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curSchoolEnrolmentFee, UltraToolTipInfo27)
        '
        'txtSchoolEnrolmentText
        '
        Me.txtSchoolEnrolmentText.Location = New System.Drawing.Point(46, 146)
        Me.txtSchoolEnrolmentText.Name = "txtSchoolEnrolmentText"
        Me.txtSchoolEnrolmentText.Size = New System.Drawing.Size(151, 21)
        Me.txtSchoolEnrolmentText.TabIndex = 6
        Me.txtSchoolEnrolmentText.Text = "Enrolment Fee"
        UltraToolTipInfo4.ToolTipText = "Enter the text to accompany the school enrolment fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchoolEnrolmentText, UltraToolTipInfo4)
        '
        'rbSchoolEnrolmentFeeFirstTermOfFirstLesson
        '
        Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson.Location = New System.Drawing.Point(20, 74)
        Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson.Name = "rbSchoolEnrolmentFeeFirstTermOfFirstLesson"
        Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson.Size = New System.Drawing.Size(242, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson.TabIndex = 2
        Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson.Text = "Enrolment fee for first term of first activity"
        UltraToolTipInfo28.ToolTipText = "Select to include a school enrolment fee for the first term of the first activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSchoolEnrolmentFeeFirstTermOfFirstLesson, UltraToolTipInfo28)
        '
        'rbSchoolEnrollmentForFirstTermOnly
        '
        Me.rbSchoolEnrollmentForFirstTermOnly.Location = New System.Drawing.Point(20, 47)
        Me.rbSchoolEnrollmentForFirstTermOnly.Name = "rbSchoolEnrollmentForFirstTermOnly"
        Me.rbSchoolEnrollmentForFirstTermOnly.Size = New System.Drawing.Size(243, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSchoolEnrollmentForFirstTermOnly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSchoolEnrollmentForFirstTermOnly.TabIndex = 1
        Me.rbSchoolEnrollmentForFirstTermOnly.Text = "Enrolment fee for first of each activity"
        UltraToolTipInfo29.ToolTipText = "Select to include a school enrolment fee for the first of each activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSchoolEnrollmentForFirstTermOnly, UltraToolTipInfo29)
        '
        'rbSchoolNoEnrolmentFee
        '
        Me.rbSchoolNoEnrolmentFee.Checked = True
        Me.rbSchoolNoEnrolmentFee.Location = New System.Drawing.Point(20, 20)
        Me.rbSchoolNoEnrolmentFee.Name = "rbSchoolNoEnrolmentFee"
        Me.rbSchoolNoEnrolmentFee.Size = New System.Drawing.Size(184, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSchoolNoEnrolmentFee, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSchoolNoEnrolmentFee.TabIndex = 0
        Me.rbSchoolNoEnrolmentFee.TabStop = True
        Me.rbSchoolNoEnrolmentFee.Text = "No enrolment fee"
        UltraToolTipInfo30.ToolTipText = "Select to include no school enrolment fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSchoolNoEnrolmentFee, UltraToolTipInfo30)
        '
        'lblSchoolEnrolmentFee
        '
        Me.lblSchoolEnrolmentFee.Location = New System.Drawing.Point(6, 116)
        Me.lblSchoolEnrolmentFee.Name = "lblSchoolEnrolmentFee"
        Me.lblSchoolEnrolmentFee.Size = New System.Drawing.Size(40, 24)
        Me.lblSchoolEnrolmentFee.TabIndex = 3
        Me.lblSchoolEnrolmentFee.Text = "Fee:"
        '
        'lblSchoolEnrolmentText
        '
        Me.lblSchoolEnrolmentText.Location = New System.Drawing.Point(6, 148)
        Me.lblSchoolEnrolmentText.Name = "lblSchoolEnrolmentText"
        Me.lblSchoolEnrolmentText.Size = New System.Drawing.Size(40, 23)
        Me.lblSchoolEnrolmentText.TabIndex = 5
        Me.lblSchoolEnrolmentText.Text = "Text:"
        '
        'gbSchoolLessons
        '
        Appearance190.BackColor = System.Drawing.Color.Transparent
        Me.gbSchoolLessons.Appearance = Appearance190
        Me.gbSchoolLessons.Controls.Add(Me.rbSMutiPercentage)
        Me.gbSchoolLessons.Controls.Add(Me.pnlSchoolMultiActivityDiscount)
        Me.gbSchoolLessons.Controls.Add(Me.rbSMutiValue)
        Me.gbSchoolLessons.Controls.Add(Me.rbSSingleHighestCharge)
        Me.gbSchoolLessons.Controls.Add(Me.rbSChargeEachLesson)
        Me.gbSchoolLessons.Location = New System.Drawing.Point(10, 3)
        Me.gbSchoolLessons.Name = "gbSchoolLessons"
        Me.gbSchoolLessons.Size = New System.Drawing.Size(297, 405)
        Me.gbSchoolLessons.TabIndex = 1
        Me.gbSchoolLessons.Text = "School Lesson Fee"
        '
        'rbSMutiPercentage
        '
        Me.rbSMutiPercentage.Location = New System.Drawing.Point(20, 101)
        Me.rbSMutiPercentage.Name = "rbSMutiPercentage"
        Me.rbSMutiPercentage.Size = New System.Drawing.Size(217, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSMutiPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSMutiPercentage.TabIndex = 10
        Me.rbSMutiPercentage.Text = "Multi Activity Percentage Discount"
        UltraToolTipInfo31.ToolTipTextFormatted = "Select to include a multi activity percentage <br/>discount where there is a speci" &
    "fied percentage <br/>discount for each extra activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSMutiPercentage, UltraToolTipInfo31)
        Me.rbSMutiPercentage.UseVisualStyleBackColor = False
        '
        'pnlSchoolMultiActivityDiscount
        '
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.txtSchool5Discount)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.Label23)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.txtSchool4Discount)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.Label24)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.txtSchool3Discount)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.Label25)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.txtSchool2Discount)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.Label26)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.txtSchool1Discount)
        Me.pnlSchoolMultiActivityDiscount.Controls.Add(Me.Label27)
        Me.pnlSchoolMultiActivityDiscount.Location = New System.Drawing.Point(20, 130)
        Me.pnlSchoolMultiActivityDiscount.Name = "pnlSchoolMultiActivityDiscount"
        Me.pnlSchoolMultiActivityDiscount.Size = New System.Drawing.Size(207, 125)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSchoolMultiActivityDiscount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSchoolMultiActivityDiscount.TabIndex = 9
        Me.pnlSchoolMultiActivityDiscount.Visible = False
        '
        'txtSchool5Discount
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.txtSchool5Discount.Appearance = Appearance42
        Me.txtSchool5Discount.Location = New System.Drawing.Point(150, 95)
        Me.txtSchool5Discount.Name = "txtSchool5Discount"
        Me.txtSchool5Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSchool5Discount.TabIndex = 40
        Me.txtSchool5Discount.Text = "0"
        UltraToolTipInfo1.ToolTipText = "Enter the discount of the fifth (or more) activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchool5Discount, UltraToolTipInfo1)
        '
        'Label23
        '
        Appearance168.TextHAlignAsString = "Right"
        Me.Label23.Appearance = Appearance168
        Me.Label23.Location = New System.Drawing.Point(3, 99)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(134, 25)
        Me.Label23.TabIndex = 39
        Me.Label23.Text = "5 or More Activities"
        '
        'txtSchool4Discount
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.txtSchool4Discount.Appearance = Appearance2
        Me.txtSchool4Discount.Location = New System.Drawing.Point(150, 74)
        Me.txtSchool4Discount.Name = "txtSchool4Discount"
        Me.txtSchool4Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSchool4Discount.TabIndex = 38
        Me.txtSchool4Discount.Text = "0"
        UltraToolTipInfo32.ToolTipText = "Enter the discount of the fourth activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchool4Discount, UltraToolTipInfo32)
        '
        'Label24
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.Label24.Appearance = Appearance3
        Me.Label24.Location = New System.Drawing.Point(33, 79)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(104, 23)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "4th Activity"
        '
        'txtSchool3Discount
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.txtSchool3Discount.Appearance = Appearance4
        Me.txtSchool3Discount.Location = New System.Drawing.Point(150, 53)
        Me.txtSchool3Discount.Name = "txtSchool3Discount"
        Me.txtSchool3Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSchool3Discount.TabIndex = 36
        Me.txtSchool3Discount.Text = "0"
        UltraToolTipInfo33.ToolTipText = "Enter the discount of the third activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchool3Discount, UltraToolTipInfo33)
        '
        'Label25
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.Label25.Appearance = Appearance5
        Me.Label25.Location = New System.Drawing.Point(33, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(104, 24)
        Me.Label25.TabIndex = 35
        Me.Label25.Text = "3rd Activity"
        '
        'txtSchool2Discount
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.txtSchool2Discount.Appearance = Appearance6
        Me.txtSchool2Discount.Location = New System.Drawing.Point(150, 33)
        Me.txtSchool2Discount.Name = "txtSchool2Discount"
        Me.txtSchool2Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSchool2Discount.TabIndex = 34
        Me.txtSchool2Discount.Text = "0"
        UltraToolTipInfo34.ToolTipText = "Enter the discount of the second activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchool2Discount, UltraToolTipInfo34)
        '
        'Label26
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.Label26.Appearance = Appearance7
        Me.Label26.Location = New System.Drawing.Point(33, 37)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(104, 24)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "2nd Activity"
        '
        'txtSchool1Discount
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.txtSchool1Discount.Appearance = Appearance8
        Me.txtSchool1Discount.Location = New System.Drawing.Point(150, 12)
        Me.txtSchool1Discount.Name = "txtSchool1Discount"
        Me.txtSchool1Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSchool1Discount.TabIndex = 32
        Me.txtSchool1Discount.Text = "0"
        UltraToolTipInfo35.ToolTipText = "Enter the discount of the first activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSchool1Discount, UltraToolTipInfo35)
        '
        'Label27
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.Label27.Appearance = Appearance9
        Me.Label27.Location = New System.Drawing.Point(33, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(104, 24)
        Me.Label27.TabIndex = 31
        Me.Label27.Text = "1st Activity"
        '
        'rbSMutiValue
        '
        Me.rbSMutiValue.Location = New System.Drawing.Point(20, 74)
        Me.rbSMutiValue.Name = "rbSMutiValue"
        Me.rbSMutiValue.Size = New System.Drawing.Size(210, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSMutiValue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSMutiValue.TabIndex = 8
        Me.rbSMutiValue.Text = "Multi Activity Value Discount"
        UltraToolTipInfo36.ToolTipTextFormatted = "Select to include a multi activity value discount <br/>where there is a specified " &
    "monetary value <br/>discount for each extra activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSMutiValue, UltraToolTipInfo36)
        '
        'rbSSingleHighestCharge
        '
        Me.rbSSingleHighestCharge.Location = New System.Drawing.Point(20, 47)
        Me.rbSSingleHighestCharge.Name = "rbSSingleHighestCharge"
        Me.rbSSingleHighestCharge.Size = New System.Drawing.Size(210, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSSingleHighestCharge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSSingleHighestCharge.TabIndex = 1
        Me.rbSSingleHighestCharge.Text = "Single Highest School Charge"
        UltraToolTipInfo37.ToolTipText = "Select to charge only for the single highest school charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSSingleHighestCharge, UltraToolTipInfo37)
        '
        'rbSChargeEachLesson
        '
        Me.rbSChargeEachLesson.Checked = True
        Me.rbSChargeEachLesson.Location = New System.Drawing.Point(20, 20)
        Me.rbSChargeEachLesson.Name = "rbSChargeEachLesson"
        Me.rbSChargeEachLesson.Size = New System.Drawing.Size(144, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSChargeEachLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSChargeEachLesson.TabIndex = 0
        Me.rbSChargeEachLesson.TabStop = True
        Me.rbSChargeEachLesson.Text = "Charge for each activity"
        UltraToolTipInfo25.ToolTipText = "Select to charge for each activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbSChargeEachLesson, UltraToolTipInfo25)
        '
        'tpCentres
        '
        Me.tpCentres.Controls.Add(Me.gbCentreFunding)
        Me.tpCentres.Controls.Add(Me.gbCentreEnrolmentFee)
        Me.tpCentres.Controls.Add(Me.gbCentreEnrolmentRemission)
        Me.tpCentres.Controls.Add(Me.gbCentreLessons)
        Me.tpCentres.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpCentres.Name = "tpCentres"
        Me.tpCentres.Size = New System.Drawing.Size(900, 425)
        '
        'gbCentreFunding
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.gbCentreFunding.Appearance = Appearance10
        Me.gbCentreFunding.Controls.Add(Me.optCentreFunding)
        Me.gbCentreFunding.Location = New System.Drawing.Point(368, 320)
        Me.gbCentreFunding.Name = "gbCentreFunding"
        Me.gbCentreFunding.Size = New System.Drawing.Size(308, 88)
        Me.gbCentreFunding.TabIndex = 6
        Me.gbCentreFunding.Text = "Centre Lesson Funding"
        '
        'optCentreFunding
        '
        Me.optCentreFunding.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCentreFunding.CheckedIndex = 0
        ValueListItem3.DataValue = CType("C"c, Object)
        ValueListItem3.DisplayText = "Use Centre Funding"
        ValueListItem4.DataValue = CType("P"c, Object)
        ValueListItem4.DisplayText = "Use Pupil Funding"
        Me.optCentreFunding.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optCentreFunding.ItemSpacingVertical = 8
        Me.optCentreFunding.Location = New System.Drawing.Point(20, 22)
        Me.optCentreFunding.Name = "optCentreFunding"
        Me.optCentreFunding.Size = New System.Drawing.Size(200, 66)
        Me.optCentreFunding.TabIndex = 16
        Me.optCentreFunding.Text = "Use Centre Funding"
        UltraToolTipInfo2.ToolTipText = "Select the relevant charge type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optCentreFunding, UltraToolTipInfo2)
        '
        'gbCentreEnrolmentFee
        '
        Me.gbCentreEnrolmentFee.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbCentreEnrolmentFee.Controls.Add(Me.curCentreEnrolmentFee)
        Me.gbCentreEnrolmentFee.Controls.Add(Me.txtCentreEnrolmentText)
        Me.gbCentreEnrolmentFee.Controls.Add(Me.lblMCEnrolment)
        Me.gbCentreEnrolmentFee.Controls.Add(Me.lblCentreEnrolmentFee)
        Me.gbCentreEnrolmentFee.Controls.Add(Me.rbMCEnrolmentFeeForFirstTermLesson)
        Me.gbCentreEnrolmentFee.Controls.Add(Me.rbMCEnrolmentFeeForFirstTermOnly)
        Me.gbCentreEnrolmentFee.Controls.Add(Me.rbMCNoEnrolmentFee)
        Me.gbCentreEnrolmentFee.Location = New System.Drawing.Point(367, 3)
        Me.gbCentreEnrolmentFee.Name = "gbCentreEnrolmentFee"
        Me.gbCentreEnrolmentFee.Size = New System.Drawing.Size(309, 169)
        Me.gbCentreEnrolmentFee.TabIndex = 4
        Me.gbCentreEnrolmentFee.Text = "Centre Enrolment Fee"
        '
        'curCentreEnrolmentFee
        '
        Me.curCentreEnrolmentFee.Location = New System.Drawing.Point(46, 107)
        Me.curCentreEnrolmentFee.MaskInput = "£nnn.nn"
        Me.curCentreEnrolmentFee.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curCentreEnrolmentFee.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.curCentreEnrolmentFee.Name = "curCentreEnrolmentFee"
        Me.curCentreEnrolmentFee.Size = New System.Drawing.Size(51, 21)
        Me.curCentreEnrolmentFee.TabIndex = 7
        UltraToolTipInfo38.ToolTipText = "Enter the centre enrolment fee amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.curCentreEnrolmentFee, UltraToolTipInfo38)
        '
        'txtCentreEnrolmentText
        '
        Me.txtCentreEnrolmentText.Location = New System.Drawing.Point(46, 138)
        Me.txtCentreEnrolmentText.Name = "txtCentreEnrolmentText"
        Me.txtCentreEnrolmentText.Size = New System.Drawing.Size(151, 21)
        Me.txtCentreEnrolmentText.TabIndex = 6
        Me.txtCentreEnrolmentText.Text = "Enrolment Fee"
        UltraToolTipInfo39.ToolTipText = "Enter the text to accompany the centre enrolment fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCentreEnrolmentText, UltraToolTipInfo39)
        '
        'lblMCEnrolment
        '
        Me.lblMCEnrolment.Location = New System.Drawing.Point(12, 143)
        Me.lblMCEnrolment.Name = "lblMCEnrolment"
        Me.lblMCEnrolment.Size = New System.Drawing.Size(33, 24)
        Me.lblMCEnrolment.TabIndex = 5
        Me.lblMCEnrolment.Text = "Text:"
        '
        'lblCentreEnrolmentFee
        '
        Me.lblCentreEnrolmentFee.Location = New System.Drawing.Point(12, 111)
        Me.lblCentreEnrolmentFee.Name = "lblCentreEnrolmentFee"
        Me.lblCentreEnrolmentFee.Size = New System.Drawing.Size(33, 23)
        Me.lblCentreEnrolmentFee.TabIndex = 3
        Me.lblCentreEnrolmentFee.Text = "Fee:"
        '
        'rbMCEnrolmentFeeForFirstTermLesson
        '
        Me.rbMCEnrolmentFeeForFirstTermLesson.Location = New System.Drawing.Point(20, 74)
        Me.rbMCEnrolmentFeeForFirstTermLesson.Name = "rbMCEnrolmentFeeForFirstTermLesson"
        Me.rbMCEnrolmentFeeForFirstTermLesson.Size = New System.Drawing.Size(254, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbMCEnrolmentFeeForFirstTermLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCEnrolmentFeeForFirstTermLesson.TabIndex = 2
        Me.rbMCEnrolmentFeeForFirstTermLesson.Text = "Enrolment fee for first term of first activity"
        UltraToolTipInfo40.ToolTipText = "Select to include a centre enrolment fee for the first term of the first activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCEnrolmentFeeForFirstTermLesson, UltraToolTipInfo40)
        '
        'rbMCEnrolmentFeeForFirstTermOnly
        '
        Me.rbMCEnrolmentFeeForFirstTermOnly.Location = New System.Drawing.Point(20, 47)
        Me.rbMCEnrolmentFeeForFirstTermOnly.Name = "rbMCEnrolmentFeeForFirstTermOnly"
        Me.rbMCEnrolmentFeeForFirstTermOnly.Size = New System.Drawing.Size(254, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbMCEnrolmentFeeForFirstTermOnly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCEnrolmentFeeForFirstTermOnly.TabIndex = 1
        Me.rbMCEnrolmentFeeForFirstTermOnly.Text = "Enrolment fee for first term of each activity"
        UltraToolTipInfo41.ToolTipText = "Select to include a centre enrolment fee for the first of each activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCEnrolmentFeeForFirstTermOnly, UltraToolTipInfo41)
        '
        'rbMCNoEnrolmentFee
        '
        Me.rbMCNoEnrolmentFee.BackColor = System.Drawing.Color.Transparent
        Me.rbMCNoEnrolmentFee.Checked = True
        Me.rbMCNoEnrolmentFee.Location = New System.Drawing.Point(20, 20)
        Me.rbMCNoEnrolmentFee.Name = "rbMCNoEnrolmentFee"
        Me.rbMCNoEnrolmentFee.Size = New System.Drawing.Size(184, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbMCNoEnrolmentFee, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCNoEnrolmentFee.TabIndex = 0
        Me.rbMCNoEnrolmentFee.TabStop = True
        Me.rbMCNoEnrolmentFee.Text = "No enrolment fee"
        UltraToolTipInfo42.ToolTipText = "Select to include no centre enrolment fee"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCNoEnrolmentFee, UltraToolTipInfo42)
        Me.rbMCNoEnrolmentFee.UseVisualStyleBackColor = False
        '
        'gbCentreEnrolmentRemission
        '
        Me.gbCentreEnrolmentRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbCentreEnrolmentRemission.Controls.Add(Me.rbMCZeroEnrolment)
        Me.gbCentreEnrolmentRemission.Controls.Add(Me.rbMCApplyRemission)
        Me.gbCentreEnrolmentRemission.Controls.Add(Me.rbMCDoNotApplyRemission)
        Me.gbCentreEnrolmentRemission.Location = New System.Drawing.Point(367, 178)
        Me.gbCentreEnrolmentRemission.Name = "gbCentreEnrolmentRemission"
        Me.gbCentreEnrolmentRemission.Size = New System.Drawing.Size(309, 136)
        Me.gbCentreEnrolmentRemission.TabIndex = 3
        Me.gbCentreEnrolmentRemission.Text = "Centre Enrolment Remission"
        '
        'rbMCZeroEnrolment
        '
        Me.rbMCZeroEnrolment.BackColor = System.Drawing.Color.Transparent
        Me.rbMCZeroEnrolment.Location = New System.Drawing.Point(20, 74)
        Me.rbMCZeroEnrolment.Name = "rbMCZeroEnrolment"
        Me.rbMCZeroEnrolment.Size = New System.Drawing.Size(232, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbMCZeroEnrolment, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCZeroEnrolment.TabIndex = 2
        Me.rbMCZeroEnrolment.Text = "Apply remission only if 100% remission"
        UltraToolTipInfo43.ToolTipText = "Select to apply the centre enrolment remission if it is 100% remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCZeroEnrolment, UltraToolTipInfo43)
        Me.rbMCZeroEnrolment.UseVisualStyleBackColor = False
        '
        'rbMCApplyRemission
        '
        Me.rbMCApplyRemission.BackColor = System.Drawing.Color.Transparent
        Me.rbMCApplyRemission.Location = New System.Drawing.Point(20, 47)
        Me.rbMCApplyRemission.Name = "rbMCApplyRemission"
        Me.rbMCApplyRemission.Size = New System.Drawing.Size(152, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbMCApplyRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCApplyRemission.TabIndex = 1
        Me.rbMCApplyRemission.Text = "Apply remission"
        UltraToolTipInfo44.ToolTipText = "Select to apply the centre enrolment remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCApplyRemission, UltraToolTipInfo44)
        Me.rbMCApplyRemission.UseVisualStyleBackColor = False
        '
        'rbMCDoNotApplyRemission
        '
        Me.rbMCDoNotApplyRemission.BackColor = System.Drawing.Color.Transparent
        Me.rbMCDoNotApplyRemission.Checked = True
        Me.rbMCDoNotApplyRemission.Location = New System.Drawing.Point(20, 20)
        Me.rbMCDoNotApplyRemission.Name = "rbMCDoNotApplyRemission"
        Me.rbMCDoNotApplyRemission.Size = New System.Drawing.Size(152, 21)
    End Sub

End Class
