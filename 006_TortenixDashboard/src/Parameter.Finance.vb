Partial Public Class frmParameterFinance
    Inherits frmSingleBase

    <DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to not apply the centre enrolment remission", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to make activity free if already paying for a school lesson, else the single highest charge will be charged", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo77 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fifth (or more) activity purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo79 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fourth activity purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo80 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the third activity purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo81 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the second activity purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo82 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the first activity purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo83 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo84 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge only for the single highest charge", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo85 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge for each activity", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo86 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Group's Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo87 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Pupil's School's Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo88 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil's Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Late Payment Period", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo71 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Late Payment Period", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo72 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to make membership free if already paying for a school or centre lesson, else the single highest charge will be charged", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to make membership free if already paying for a centre lesson", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo90 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to make membership free if already paying for a school lesson, else the single highest charge will be charged", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo91 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo76 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fifth (or more) membership purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo74 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fourth membership purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo75 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the third membership purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo73 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the second membership purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo92 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the first membership purchased", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo93 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo94 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge only for the single highest charge", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo95 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge for each membership", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo96 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Pupil's School's Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo97 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil's Charge Category", Infragistics.Win.DefaultableBoolean.[Default])
        '
        'rbMCDoNotApplyRemission
        '
        InboxControlStyler1.SetStyleSettings(Me.rbMCDoNotApplyRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCDoNotApplyRemission.TabIndex = 0
        Me.rbMCDoNotApplyRemission.TabStop = True
        Me.rbMCDoNotApplyRemission.Text = "Do not apply remission"
        UltraToolTipInfo1.ToolTipText = "Select to not apply the centre enrolment remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCDoNotApplyRemission, UltraToolTipInfo1)
        Me.rbMCDoNotApplyRemission.UseVisualStyleBackColor = False
        '
        'gbCentreLessons
        '
        Me.gbCentreLessons.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbCentreLessons.Controls.Add(Me.rbMCFreeIfPayingForSchool)
        Me.gbCentreLessons.Controls.Add(Me.rbMCMutiPercentage)
        Me.gbCentreLessons.Controls.Add(Me.pnlMCMultiActivityDiscount)
        Me.gbCentreLessons.Controls.Add(Me.rbMCMutiValue)
        Me.gbCentreLessons.Controls.Add(Me.rbMCSingleHighestCharge)
        Me.gbCentreLessons.Controls.Add(Me.rbMCChargeForEachLesson)
        Me.gbCentreLessons.Location = New System.Drawing.Point(10, 3)
        Me.gbCentreLessons.Name = "gbCentreLessons"
        Me.gbCentreLessons.Size = New System.Drawing.Size(351, 405)
        Me.gbCentreLessons.TabIndex = 2
        Me.gbCentreLessons.Text = "Centre Lesson Fee"
        '
        'rbMCFreeIfPayingForSchool
        '
        Me.rbMCFreeIfPayingForSchool.Location = New System.Drawing.Point(20, 47)
        Me.rbMCFreeIfPayingForSchool.Name = "rbMCFreeIfPayingForSchool"
        Me.rbMCFreeIfPayingForSchool.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbMCFreeIfPayingForSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCFreeIfPayingForSchool.TabIndex = 9
        Me.rbMCFreeIfPayingForSchool.Text = "Free if Paying for a School Lesson else Single Highest"
        UltraToolTipInfo2.ToolTipText = "Select to make activity free if already paying for a school lesson, else the sing" &
    "le highest charge will be charged"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCFreeIfPayingForSchool, UltraToolTipInfo2)
        '
        'rbMCMutiPercentage
        '
        Me.rbMCMutiPercentage.BackColor = System.Drawing.Color.Transparent
        Me.rbMCMutiPercentage.Location = New System.Drawing.Point(20, 128)
        Me.rbMCMutiPercentage.Name = "rbMCMutiPercentage"
        Me.rbMCMutiPercentage.Size = New System.Drawing.Size(208, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbMCMutiPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCMutiPercentage.TabIndex = 7
        Me.rbMCMutiPercentage.Text = "Multi Activity Percentage Discount"
        UltraToolTipInfo77.ToolTipTextFormatted = "Select to include a multi activity percentage <br/>discount where there is a spec" &
    "ified percentage <br/>discount for each extra activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCMutiPercentage, UltraToolTipInfo77)
        Me.rbMCMutiPercentage.UseVisualStyleBackColor = False
        '
        'pnlMCMultiActivityDiscount
        '
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.txtMC5Discount)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.Label18)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.txtMC4Discount)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.Label19)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.txtMC3Discount)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.Label20)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.txtMC2Discount)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.Label21)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.txtMC1Discount)
        Me.pnlMCMultiActivityDiscount.Controls.Add(Me.Label22)
        Me.pnlMCMultiActivityDiscount.Location = New System.Drawing.Point(20, 160)
        Me.pnlMCMultiActivityDiscount.Name = "pnlMCMultiActivityDiscount"
        Me.pnlMCMultiActivityDiscount.Size = New System.Drawing.Size(207, 125)
        InboxControlStyler1.SetStyleSettings(Me.pnlMCMultiActivityDiscount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlMCMultiActivityDiscount.TabIndex = 6
        Me.pnlMCMultiActivityDiscount.Visible = False
        '
        'txtMC5Discount
        '
        Appearance155.TextHAlignAsString = "Right"
        Me.txtMC5Discount.Appearance = Appearance155
        Me.txtMC5Discount.Location = New System.Drawing.Point(150, 95)
        Me.txtMC5Discount.Name = "txtMC5Discount"
        Me.txtMC5Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtMC5Discount.TabIndex = 40
        Me.txtMC5Discount.Text = "0"
        UltraToolTipInfo78.ToolTipText = "Enter the discount of the fifth (or more) activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMC5Discount, UltraToolTipInfo78)
        '
        'Label18
        '
        Appearance156.TextHAlignAsString = "Right"
        Me.Label18.Appearance = Appearance156
        Me.Label18.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(18, 99)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(121, 25)
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "5 or More Activities"
        '
        'txtMC4Discount
        '
        Appearance157.TextHAlignAsString = "Right"
        Me.txtMC4Discount.Appearance = Appearance157
        Me.txtMC4Discount.Location = New System.Drawing.Point(150, 74)
        Me.txtMC4Discount.Name = "txtMC4Discount"
        Me.txtMC4Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtMC4Discount.TabIndex = 38
        Me.txtMC4Discount.Text = "0"
        UltraToolTipInfo79.ToolTipText = "Enter the discount of the fourth activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMC4Discount, UltraToolTipInfo79)
        '
        'Label19
        '
        Appearance158.TextHAlignAsString = "Right"
        Me.Label19.Appearance = Appearance158
        Me.Label19.Location = New System.Drawing.Point(35, 79)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(104, 23)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "4th Activity"
        '
        'txtMC3Discount
        '
        Appearance159.TextHAlignAsString = "Right"
        Me.txtMC3Discount.Appearance = Appearance159
        Me.txtMC3Discount.Location = New System.Drawing.Point(150, 53)
        Me.txtMC3Discount.Name = "txtMC3Discount"
        Me.txtMC3Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtMC3Discount.TabIndex = 36
        Me.txtMC3Discount.Text = "0"
        UltraToolTipInfo80.ToolTipText = "Enter the discount of the third activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMC3Discount, UltraToolTipInfo80)
        '
        'Label20
        '
        Appearance160.TextHAlignAsString = "Right"
        Me.Label20.Appearance = Appearance160
        Me.Label20.Location = New System.Drawing.Point(35, 58)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(104, 24)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "3rd Activity"
        '
        'txtMC2Discount
        '
        Appearance161.TextHAlignAsString = "Right"
        Me.txtMC2Discount.Appearance = Appearance161
        Me.txtMC2Discount.Location = New System.Drawing.Point(150, 33)
        Me.txtMC2Discount.Name = "txtMC2Discount"
        Me.txtMC2Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtMC2Discount.TabIndex = 34
        Me.txtMC2Discount.Text = "0"
        UltraToolTipInfo81.ToolTipText = "Enter the discount of the second activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMC2Discount, UltraToolTipInfo81)
        '
        'Label21
        '
        Appearance162.TextHAlignAsString = "Right"
        Me.Label21.Appearance = Appearance162
        Me.Label21.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(35, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(104, 24)
        Me.Label21.TabIndex = 33
        Me.Label21.Text = "2nd Activity"
        '
        'txtMC1Discount
        '
        Appearance163.TextHAlignAsString = "Right"
        Me.txtMC1Discount.Appearance = Appearance163
        Me.txtMC1Discount.Location = New System.Drawing.Point(150, 12)
        Me.txtMC1Discount.Name = "txtMC1Discount"
        Me.txtMC1Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtMC1Discount.TabIndex = 32
        Me.txtMC1Discount.Text = "0"
        UltraToolTipInfo82.ToolTipText = "Enter the discount of the first activity purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMC1Discount, UltraToolTipInfo82)
        '
        'Label22
        '
        Appearance164.TextHAlignAsString = "Right"
        Me.Label22.Appearance = Appearance164
        Me.Label22.Location = New System.Drawing.Point(35, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(104, 24)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "1st Activity"
        '
        'rbMCMutiValue
        '
        Me.rbMCMutiValue.BackColor = System.Drawing.Color.Transparent
        Me.rbMCMutiValue.Location = New System.Drawing.Point(20, 101)
        Me.rbMCMutiValue.Name = "rbMCMutiValue"
        Me.rbMCMutiValue.Size = New System.Drawing.Size(171, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbMCMutiValue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCMutiValue.TabIndex = 5
        Me.rbMCMutiValue.Text = "Multi Activity Value Discount"
        UltraToolTipInfo83.ToolTipTextFormatted = "Select to include a multi activity value discount <br/>where there is a specified" &
    " monetary value <br/>discount for each extra activity purchased&edsp;"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCMutiValue, UltraToolTipInfo83)
        Me.rbMCMutiValue.UseVisualStyleBackColor = False
        '
        'rbMCSingleHighestCharge
        '
        Me.rbMCSingleHighestCharge.Location = New System.Drawing.Point(20, 74)
        Me.rbMCSingleHighestCharge.Name = "rbMCSingleHighestCharge"
        Me.rbMCSingleHighestCharge.Size = New System.Drawing.Size(144, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbMCSingleHighestCharge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCSingleHighestCharge.TabIndex = 1
        Me.rbMCSingleHighestCharge.Text = "Single Highest Charge"
        UltraToolTipInfo84.ToolTipText = "Select to charge only for the single highest charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCSingleHighestCharge, UltraToolTipInfo84)
        '
        'rbMCChargeForEachLesson
        '
        Me.rbMCChargeForEachLesson.BackColor = System.Drawing.Color.Transparent
        Me.rbMCChargeForEachLesson.Checked = True
        Me.rbMCChargeForEachLesson.Location = New System.Drawing.Point(20, 20)
        Me.rbMCChargeForEachLesson.Name = "rbMCChargeForEachLesson"
        Me.rbMCChargeForEachLesson.Size = New System.Drawing.Size(144, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbMCChargeForEachLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbMCChargeForEachLesson.TabIndex = 0
        Me.rbMCChargeForEachLesson.TabStop = True
        Me.rbMCChargeForEachLesson.Text = "Charge for each activity"
        UltraToolTipInfo85.ToolTipText = "Select to charge for each activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbMCChargeForEachLesson, UltraToolTipInfo85)
        Me.rbMCChargeForEachLesson.UseVisualStyleBackColor = False
        '
        'tpGroups
        '
        Me.tpGroups.Controls.Add(Me.gbxGroupFundingSource)
        Me.tpGroups.Controls.Add(Me.gbGroupEnrolmentFee)
        Me.tpGroups.Controls.Add(Me.gbGroupEnrolmentRemission)
        Me.tpGroups.Controls.Add(Me.gbGroupMembership)
        Me.tpGroups.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpGroups.Name = "tpGroups"
        Me.tpGroups.Size = New System.Drawing.Size(900, 425)
        '
        'gbxGroupFundingSource
        '
        Me.gbxGroupFundingSource.Controls.Add(Me.rdoUseGroupFunding)
        Me.gbxGroupFundingSource.Controls.Add(Me.rdoUsePupilSchoolFunding)
        Me.gbxGroupFundingSource.Controls.Add(Me.rdoPupilFunding)
        Me.gbxGroupFundingSource.Location = New System.Drawing.Point(365, 305)
        Me.gbxGroupFundingSource.Name = "gbxGroupFundingSource"
        Me.gbxGroupFundingSource.Size = New System.Drawing.Size(306, 104)
        Me.gbxGroupFundingSource.TabIndex = 7
        Me.gbxGroupFundingSource.Text = "Group Charge Category Source"
        '
        'rdoUseGroupFunding
        '
        Me.rdoUseGroupFunding.Location = New System.Drawing.Point(6, 75)
        Me.rdoUseGroupFunding.Name = "rdoUseGroupFunding"
        Me.rdoUseGroupFunding.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rdoUseGroupFunding, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoUseGroupFunding.TabIndex = 4
        Me.rdoUseGroupFunding.Text = "Use Group's Charge Category"
        UltraToolTipInfo86.ToolTipTextFormatted = "Check this to use the groups charge category <br/>when calculating group membersh" &
    "ip fees."
        UltraToolTipInfo86.ToolTipTitle = "Use Group's Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoUseGroupFunding, UltraToolTipInfo86)
        '
        'rdoUsePupilSchoolFunding
        '
        Me.rdoUsePupilSchoolFunding.Location = New System.Drawing.Point(6, 48)
        Me.rdoUsePupilSchoolFunding.Name = "rdoUsePupilSchoolFunding"
        Me.rdoUsePupilSchoolFunding.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rdoUsePupilSchoolFunding, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoUsePupilSchoolFunding.TabIndex = 3
        Me.rdoUsePupilSchoolFunding.Text = "Use Pupil's School's Charge Category"
        UltraToolTipInfo87.ToolTipTextFormatted = "Check this to use the pupil's school's charge&edsp;<br/>category when calculatin" &
    "g group membership <br/>fees."
        UltraToolTipInfo87.ToolTipTitle = "Use Pupil's School's Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoUsePupilSchoolFunding, UltraToolTipInfo87)
        '
        'rdoPupilFunding
        '
        Me.rdoPupilFunding.Checked = True
        Me.rdoPupilFunding.Location = New System.Drawing.Point(6, 21)
        Me.rdoPupilFunding.Name = "rdoPupilFunding"
        Me.rdoPupilFunding.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rdoPupilFunding, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPupilFunding.TabIndex = 2
        Me.rdoPupilFunding.TabStop = True
        Me.rdoPupilFunding.Text = "Use Pupil's Charge Category"
        UltraToolTipInfo88.ToolTipTextFormatted = "Check this to use the pupil's charge category<br/>when calculating group members" &
    "hip fees."
        UltraToolTipInfo88.ToolTipTitle = "Pupil's Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPupilFunding, UltraToolTipInfo88)
        '
        'gbGroupEnrolmentFee
        '
        Me.gbGroupEnrolmentFee.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbGroupEnrolmentFee.Controls.Add(Me.curGroupEnrolmentFee)
        Me.gbGroupEnrolmentFee.Controls.Add(Me.txtGroupEnrolmentText)
        Me.gbGroupEnrolmentFee.Controls.Add(Me.lblEnrolmentText)
        Me.gbGroupEnrolmentFee.Controls.Add(Me.lblGroupEnrolmentFee)
        Me.gbGroupEnrolmentFee.Controls.Add(Me.rbEEnrolmentFeeFirstTermFirstLesson)
        Me.gbGroupEnrolmentFee.Controls.Add(Me.rbEEnrolmentFeeForFirstTermOnly)
        Me.gbGroupEnrolmentFee.Controls.Add(Me.rbENoEnrolmentFee)
        Me.gbGroupEnrolmentFee.Location = New System.Drawing.Point(365, 3)
        Me.gbGroupEnrolmentFee.Name = "gbGroupEnrolmentFee"
        Me.gbGroupEnrolmentFee.Size = New System.Drawing.Size(306, 188)
        Me.gbGroupEnrolmentFee.TabIndex = 6
        Me.gbGroupEnrolmentFee.Text = "Group Enrolment Fee"
        '
        'curGroupEnrolmentFee
        '
        Me.curGroupEnrolmentFee.Location = New System.Drawing.Point(51, 114)
        Me.curGroupEnrolmentFee.MaskInput = "£nnn.nn"
        Me.curGroupEnrolmentFee.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curGroupEnrolmentFee.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.curGroupEnrolmentFee.Name = "curGroupEnrolmentFee"
        Me.curGroupEnrolmentFee.Size = New System.Drawing.Size(53, 21)
        Me.curGroupEnrolmentFee.TabIndex = 7
        '
        'txtGroupEnrolmentText
        '
        Me.txtGroupEnrolmentText.Location = New System.Drawing.Point(51, 146)
        Me.txtGroupEnrolmentText.Name = "txtGroupEnrolmentText"
        Me.txtGroupEnrolmentText.Size = New System.Drawing.Size(193, 21)
        Me.txtGroupEnrolmentText.TabIndex = 6
        Me.txtGroupEnrolmentText.Text = "Enrolment Fee"
        '
        'lblEnrolmentText
        '
        Me.lblEnrolmentText.Location = New System.Drawing.Point(19, 148)
        Me.lblEnrolmentText.Name = "lblEnrolmentText"
        Me.lblEnrolmentText.Size = New System.Drawing.Size(32, 24)
        Me.lblEnrolmentText.TabIndex = 5
        Me.lblEnrolmentText.Text = "Text:"
        '
        'lblGroupEnrolmentFee
        '
        Me.lblGroupEnrolmentFee.Location = New System.Drawing.Point(19, 118)
        Me.lblGroupEnrolmentFee.Name = "lblGroupEnrolmentFee"
        Me.lblGroupEnrolmentFee.Size = New System.Drawing.Size(32, 24)
        Me.lblGroupEnrolmentFee.TabIndex = 3
        Me.lblGroupEnrolmentFee.Text = "Fee:"
        '
        'rbEEnrolmentFeeFirstTermFirstLesson
        '
        Me.rbEEnrolmentFeeFirstTermFirstLesson.Location = New System.Drawing.Point(17, 48)
        Me.rbEEnrolmentFeeFirstTermFirstLesson.Name = "rbEEnrolmentFeeFirstTermFirstLesson"
        Me.rbEEnrolmentFeeFirstTermFirstLesson.Size = New System.Drawing.Size(239, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEEnrolmentFeeFirstTermFirstLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEEnrolmentFeeFirstTermFirstLesson.TabIndex = 2
        Me.rbEEnrolmentFeeFirstTermFirstLesson.Text = "Enrolment fee for first term of first membership"
        '
        'rbEEnrolmentFeeForFirstTermOnly
        '
        Me.rbEEnrolmentFeeForFirstTermOnly.Location = New System.Drawing.Point(17, 75)
        Me.rbEEnrolmentFeeForFirstTermOnly.Name = "rbEEnrolmentFeeForFirstTermOnly"
        Me.rbEEnrolmentFeeForFirstTermOnly.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEEnrolmentFeeForFirstTermOnly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEEnrolmentFeeForFirstTermOnly.TabIndex = 1
        Me.rbEEnrolmentFeeForFirstTermOnly.Text = "Enrolment fee for first term of each membership"
        '
        'rbENoEnrolmentFee
        '
        Me.rbENoEnrolmentFee.Checked = True
        Me.rbENoEnrolmentFee.Location = New System.Drawing.Point(17, 21)
        Me.rbENoEnrolmentFee.Name = "rbENoEnrolmentFee"
        Me.rbENoEnrolmentFee.Size = New System.Drawing.Size(117, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbENoEnrolmentFee, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbENoEnrolmentFee.TabIndex = 0
        Me.rbENoEnrolmentFee.TabStop = True
        Me.rbENoEnrolmentFee.Text = "No enrolment fee"
        '
        'gbGroupEnrolmentRemission
        '
        Appearance165.BackColor = System.Drawing.Color.Transparent
        Me.gbGroupEnrolmentRemission.Appearance = Appearance165
        Me.gbGroupEnrolmentRemission.Controls.Add(Me.rbEZeroEnrolment)
        Me.gbGroupEnrolmentRemission.Controls.Add(Me.rbEApplyRemission)
        Me.gbGroupEnrolmentRemission.Controls.Add(Me.rbENoRemission)
        Me.gbGroupEnrolmentRemission.Location = New System.Drawing.Point(365, 193)
        Me.gbGroupEnrolmentRemission.Name = "gbGroupEnrolmentRemission"
        Me.gbGroupEnrolmentRemission.Size = New System.Drawing.Size(306, 107)
        Me.gbGroupEnrolmentRemission.TabIndex = 5
        Me.gbGroupEnrolmentRemission.Text = "Group Enrolment Remission"
        '
        'rbEZeroEnrolment
        '
        Me.rbEZeroEnrolment.Location = New System.Drawing.Point(18, 76)
        Me.rbEZeroEnrolment.Name = "rbEZeroEnrolment"
        Me.rbEZeroEnrolment.Size = New System.Drawing.Size(232, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEZeroEnrolment, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEZeroEnrolment.TabIndex = 2
        Me.rbEZeroEnrolment.Text = "Apply remission only if 100% remission"
        '
        'rbEApplyRemission
        '
        Me.rbEApplyRemission.Location = New System.Drawing.Point(18, 49)
        Me.rbEApplyRemission.Name = "rbEApplyRemission"
        Me.rbEApplyRemission.Size = New System.Drawing.Size(152, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEApplyRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEApplyRemission.TabIndex = 1
        Me.rbEApplyRemission.Text = "Apply remission"
        '
        'rbENoRemission
        '
        Me.rbENoRemission.Checked = True
        Me.rbENoRemission.Location = New System.Drawing.Point(18, 22)
        Me.rbENoRemission.Name = "rbENoRemission"
        Me.rbENoRemission.Size = New System.Drawing.Size(152, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbENoRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbENoRemission.TabIndex = 0
        Me.rbENoRemission.TabStop = True
        Me.rbENoRemission.Text = "Do not apply remission"
        '
        'gbGroupMembership
        '
        Appearance166.BackColor = System.Drawing.Color.Transparent
        Me.gbGroupMembership.Appearance = Appearance166
        Me.gbGroupMembership.Controls.Add(Me.nudGroupNoOfFreeTerms)
        Me.gbGroupMembership.Controls.Add(Me.UltraLabel9)
        Me.gbGroupMembership.Controls.Add(Me.rbEFreeIfPayingForSchoolOrCentre)
        Me.gbGroupMembership.Controls.Add(Me.rbEFreeIfPayingForCentre)
        Me.gbGroupMembership.Controls.Add(Me.rbEFreeIfPayingForSchool)
        Me.gbGroupMembership.Controls.Add(Me.rbEMutiPercentage)
        Me.gbGroupMembership.Controls.Add(Me.pnlGroupMultiMemberDiscount)
        Me.gbGroupMembership.Controls.Add(Me.rbEMutiValue)
        Me.gbGroupMembership.Controls.Add(Me.rbESingleHighestChargeGroup)
        Me.gbGroupMembership.Controls.Add(Me.rbEChargeForEachMembership)
        Me.gbGroupMembership.Location = New System.Drawing.Point(10, 3)
        Me.gbGroupMembership.Name = "gbGroupMembership"
        Me.gbGroupMembership.Size = New System.Drawing.Size(349, 406)
        Me.gbGroupMembership.TabIndex = 3
        Me.gbGroupMembership.Text = "Group Membership"
        '
        'nudGroupNoOfFreeTerms
        '
        Me.nudGroupNoOfFreeTerms.Location = New System.Drawing.Point(183, 352)
        Me.nudGroupNoOfFreeTerms.Name = "nudGroupNoOfFreeTerms"
        Me.nudGroupNoOfFreeTerms.Size = New System.Drawing.Size(46, 20)
        InboxControlStyler1.SetStyleSettings(Me.nudGroupNoOfFreeTerms, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nudGroupNoOfFreeTerms.TabIndex = 33
        UltraToolTipInfo70.ToolTipTextFormatted = "Enter the number of free terms<br/>"
        UltraToolTipInfo70.ToolTipTitle = "Late Payment Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nudGroupNoOfFreeTerms, UltraToolTipInfo70)
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(20, 354)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(153, 18)
        Me.UltraLabel9.TabIndex = 32
        Me.UltraLabel9.Text = "Number of Free Terms"
        UltraToolTipInfo71.ToolTipTextFormatted = "Enter the number of days<br/>before adding a late&edsp;<br/>payment charge."
        UltraToolTipInfo71.ToolTipTitle = "Late Payment Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel9, UltraToolTipInfo71)
        '
        'rbEFreeIfPayingForSchoolOrCentre
        '
        Me.rbEFreeIfPayingForSchoolOrCentre.Location = New System.Drawing.Point(20, 102)
        Me.rbEFreeIfPayingForSchoolOrCentre.Name = "rbEFreeIfPayingForSchoolOrCentre"
        Me.rbEFreeIfPayingForSchoolOrCentre.Size = New System.Drawing.Size(323, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEFreeIfPayingForSchoolOrCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEFreeIfPayingForSchoolOrCentre.TabIndex = 12
        Me.rbEFreeIfPayingForSchoolOrCentre.Text = "Free if Paying for a School or Centre Lesson else single highest"
        UltraToolTipInfo72.ToolTipText = "Select to make membership free if already paying for a school or centre lesson, e" &
    "lse the single highest charge will be charged"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbEFreeIfPayingForSchoolOrCentre, UltraToolTipInfo72)
        '
        'rbEFreeIfPayingForCentre
        '
        Me.rbEFreeIfPayingForCentre.Location = New System.Drawing.Point(20, 75)
        Me.rbEFreeIfPayingForCentre.Name = "rbEFreeIfPayingForCentre"
        Me.rbEFreeIfPayingForCentre.Size = New System.Drawing.Size(219, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEFreeIfPayingForCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEFreeIfPayingForCentre.TabIndex = 11
        Me.rbEFreeIfPayingForCentre.Text = "Free if Paying for a Centre Lesson"
        UltraToolTipInfo89.ToolTipText = "Select to make membership free if already paying for a centre lesson"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbEFreeIfPayingForCentre, UltraToolTipInfo89)
        '
        'rbEFreeIfPayingForSchool
        '
        Me.rbEFreeIfPayingForSchool.Location = New System.Drawing.Point(20, 48)
        Me.rbEFreeIfPayingForSchool.Name = "rbEFreeIfPayingForSchool"
        Me.rbEFreeIfPayingForSchool.Size = New System.Drawing.Size(312, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEFreeIfPayingForSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEFreeIfPayingForSchool.TabIndex = 10
        Me.rbEFreeIfPayingForSchool.Text = "Free if Paying for a School Lesson else single highest"
        UltraToolTipInfo90.ToolTipText = "Select to make membership free if already paying for a school lesson, else the si" &
    "ngle highest charge will be charged"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbEFreeIfPayingForSchool, UltraToolTipInfo90)
        '
        'rbEMutiPercentage
        '
        Me.rbEMutiPercentage.Location = New System.Drawing.Point(20, 183)
        Me.rbEMutiPercentage.Name = "rbEMutiPercentage"
        Me.rbEMutiPercentage.Size = New System.Drawing.Size(224, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEMutiPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEMutiPercentage.TabIndex = 4
        Me.rbEMutiPercentage.Text = "Multi Membership Percentage Discount"
        UltraToolTipInfo91.ToolTipTextFormatted = "Select to include a multi activity percentage <br/>discount where there is a spec" &
    "ified percentage <br/>discount for each extra membership purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbEMutiPercentage, UltraToolTipInfo91)
        '
        'pnlGroupMultiMemberDiscount
        '
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.txtGroup5Discount)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.Label13)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.txtGroup4Discount)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.Label14)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.txtGroup3Discount)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.Label15)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.txtGroup2Discount)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.Label16)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.txtGroup1Discount)
        Me.pnlGroupMultiMemberDiscount.Controls.Add(Me.Label17)
        Me.pnlGroupMultiMemberDiscount.Location = New System.Drawing.Point(17, 218)
        Me.pnlGroupMultiMemberDiscount.Name = "pnlGroupMultiMemberDiscount"
        Me.pnlGroupMultiMemberDiscount.Size = New System.Drawing.Size(207, 121)
        InboxControlStyler1.SetStyleSettings(Me.pnlGroupMultiMemberDiscount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGroupMultiMemberDiscount.TabIndex = 3
        '
        'txtGroup5Discount
        '
        Appearance167.TextHAlignAsString = "Right"
        Me.txtGroup5Discount.Appearance = Appearance167
        Me.txtGroup5Discount.Location = New System.Drawing.Point(150, 85)
        Me.txtGroup5Discount.Name = "txtGroup5Discount"
        Me.txtGroup5Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtGroup5Discount.TabIndex = 40
        Me.txtGroup5Discount.Text = "0"
        UltraToolTipInfo76.ToolTipText = "Enter the discount of the fifth (or more) membership purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroup5Discount, UltraToolTipInfo76)
        '
        'Label13
        '
        Appearance168.TextHAlignAsString = "Right"
        Me.Label13.Appearance = Appearance168
        Me.Label13.Location = New System.Drawing.Point(3, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(136, 25)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "5 or More Memberships"
        '
        'txtGroup4Discount
        '
        Appearance169.TextHAlignAsString = "Right"
        Me.txtGroup4Discount.Appearance = Appearance169
        Me.txtGroup4Discount.Location = New System.Drawing.Point(150, 64)
        Me.txtGroup4Discount.Name = "txtGroup4Discount"
        Me.txtGroup4Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtGroup4Discount.TabIndex = 38
        Me.txtGroup4Discount.Text = "0"
        UltraToolTipInfo74.ToolTipText = "Enter the discount of the fourth membership purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroup4Discount, UltraToolTipInfo74)
        '
        'Label14
        '
        Appearance170.TextHAlignAsString = "Right"
        Me.Label14.Appearance = Appearance170
        Me.Label14.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(35, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 23)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "4th Membership"
        '
        'txtGroup3Discount
        '
        Appearance171.TextHAlignAsString = "Right"
        Me.txtGroup3Discount.Appearance = Appearance171
        Me.txtGroup3Discount.Location = New System.Drawing.Point(150, 43)
        Me.txtGroup3Discount.Name = "txtGroup3Discount"
        Me.txtGroup3Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtGroup3Discount.TabIndex = 36
        Me.txtGroup3Discount.Text = "0"
        UltraToolTipInfo75.ToolTipText = "Enter the discount of the third membership purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroup3Discount, UltraToolTipInfo75)
        '
        'Label15
        '
        Appearance172.TextHAlignAsString = "Right"
        Me.Label15.Appearance = Appearance172
        Me.Label15.Location = New System.Drawing.Point(35, 47)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 24)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "3rd Membership"
        '
        'txtGroup2Discount
        '
        Appearance173.TextHAlignAsString = "Right"
        Me.txtGroup2Discount.Appearance = Appearance173
        Me.txtGroup2Discount.Location = New System.Drawing.Point(150, 23)
        Me.txtGroup2Discount.Name = "txtGroup2Discount"
        Me.txtGroup2Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtGroup2Discount.TabIndex = 34
        Me.txtGroup2Discount.Text = "0"
        UltraToolTipInfo73.ToolTipText = "Enter the discount of the second membership purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroup2Discount, UltraToolTipInfo73)
        '
        'Label16
        '
        Appearance174.TextHAlignAsString = "Right"
        Me.Label16.Appearance = Appearance174
        Me.Label16.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(35, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 24)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "2nd Membership"
        '
        'txtGroup1Discount
        '
        Appearance175.TextHAlignAsString = "Right"
        Me.txtGroup1Discount.Appearance = Appearance175
        Me.txtGroup1Discount.Location = New System.Drawing.Point(150, 2)
        Me.txtGroup1Discount.Name = "txtGroup1Discount"
        Me.txtGroup1Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtGroup1Discount.TabIndex = 32
        Me.txtGroup1Discount.Text = "0"
        UltraToolTipInfo92.ToolTipText = "Enter the discount of the first membership purchased"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtGroup1Discount, UltraToolTipInfo92)
        '
        'Label17
        '
        Appearance176.TextHAlignAsString = "Right"
        Me.Label17.Appearance = Appearance176
        Me.Label17.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(35, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 24)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "1st Membership"
        '
        'rbEMutiValue
        '
        Me.rbEMutiValue.Location = New System.Drawing.Point(20, 156)
        Me.rbEMutiValue.Name = "rbEMutiValue"
        Me.rbEMutiValue.Size = New System.Drawing.Size(211, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEMutiValue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEMutiValue.TabIndex = 2
        Me.rbEMutiValue.Text = "Multi Membership Value Discount"
        UltraToolTipInfo93.ToolTipTextFormatted = "Select to include a multi activity value discount <br/>where there is a specified" &
    " monetary value <br/>discount for each extra membership purchased&edsp;"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbEMutiValue, UltraToolTipInfo93)
        '
        'rbESingleHighestChargeGroup
        '
        Me.rbESingleHighestChargeGroup.Location = New System.Drawing.Point(20, 129)
        Me.rbESingleHighestChargeGroup.Name = "rbESingleHighestChargeGroup"
        Me.rbESingleHighestChargeGroup.Size = New System.Drawing.Size(152, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbESingleHighestChargeGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbESingleHighestChargeGroup.TabIndex = 1
        Me.rbESingleHighestChargeGroup.Text = "Single Highest Charge"
        UltraToolTipInfo94.ToolTipText = "Select to charge only for the single highest charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbESingleHighestChargeGroup, UltraToolTipInfo94)
        '
        'rbEChargeForEachMembership
        '
        Me.rbEChargeForEachMembership.Checked = True
        Me.rbEChargeForEachMembership.Location = New System.Drawing.Point(20, 21)
        Me.rbEChargeForEachMembership.Name = "rbEChargeForEachMembership"
        Me.rbEChargeForEachMembership.Size = New System.Drawing.Size(204, 21)
        InboxControlStyler1.SetStyleSettings(Me.rbEChargeForEachMembership, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbEChargeForEachMembership.TabIndex = 0
        Me.rbEChargeForEachMembership.TabStop = True
        Me.rbEChargeForEachMembership.Text = "Charge for each Membership"
        UltraToolTipInfo95.ToolTipText = "Select to charge for each membership"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rbEChargeForEachMembership, UltraToolTipInfo95)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.gbxSubscriptionFundingSource)
        Me.UltraTabPageControl7.Controls.Add(Me.chkShowSubscriptionPaidItemsOnInvoice)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraGroupBox5)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraGroupBox3)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraGroupBox4)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-5455, -5417)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(900, 425)
        '
        'gbxSubscriptionFundingSource
        '
        Me.gbxSubscriptionFundingSource.Controls.Add(Me.rdoUsePupilSchoolFundingSub)
        Me.gbxSubscriptionFundingSource.Controls.Add(Me.rdoPupilFundingSubscription)
        Me.gbxSubscriptionFundingSource.Location = New System.Drawing.Point(313, 330)
        Me.gbxSubscriptionFundingSource.Name = "gbxSubscriptionFundingSource"
        Me.gbxSubscriptionFundingSource.Size = New System.Drawing.Size(336, 104)
        Me.gbxSubscriptionFundingSource.TabIndex = 26
        Me.gbxSubscriptionFundingSource.Text = "Subscription Charge Category Source"
        '
        'rdoUsePupilSchoolFundingSub
        '
        Me.rdoUsePupilSchoolFundingSub.Location = New System.Drawing.Point(6, 48)
        Me.rdoUsePupilSchoolFundingSub.Name = "rdoUsePupilSchoolFundingSub"
        Me.rdoUsePupilSchoolFundingSub.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rdoUsePupilSchoolFundingSub, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoUsePupilSchoolFundingSub.TabIndex = 3
        Me.rdoUsePupilSchoolFundingSub.Text = "Use Pupil's School's Charge Category"
        UltraToolTipInfo96.ToolTipTextFormatted = "Check this to use the pupil's school's charge&edsp;<br/>category when calculating" &
    " subscription <br/>fees."
        UltraToolTipInfo96.ToolTipTitle = "Use Pupil's School's Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoUsePupilSchoolFundingSub, UltraToolTipInfo96)
        '
        'rdoPupilFundingSubscription
        '
        Me.rdoPupilFundingSubscription.Checked = True
        Me.rdoPupilFundingSubscription.Location = New System.Drawing.Point(6, 21)
        Me.rdoPupilFundingSubscription.Name = "rdoPupilFundingSubscription"
        Me.rdoPupilFundingSubscription.Size = New System.Drawing.Size(283, 21)
        InboxControlStyler1.SetStyleSettings(Me.rdoPupilFundingSubscription, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoPupilFundingSubscription.TabIndex = 2
        Me.rdoPupilFundingSubscription.TabStop = True
        Me.rdoPupilFundingSubscription.Text = "Use Pupil's Charge Category"
        UltraToolTipInfo97.ToolTipTextFormatted = "Check this to use the pupil's charge category<br/>when calculating subscription " &
    "fees."
        UltraToolTipInfo97.ToolTipTitle = "Pupil's Charge Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoPupilFundingSubscription, UltraToolTipInfo97)
        '
        'chkShowSubscriptionPaidItemsOnInvoice
        '
        Me.chkShowSubscriptionPaidItemsOnInvoice.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSubscriptionPaidItemsOnInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkShowSubscriptionPaidItemsOnInvoice.Location = New System.Drawing.Point(10, 348)
        Me.chkShowSubscriptionPaidItemsOnInvoice.Name = "chkShowSubscriptionPaidItemsOnInvoice"
        Me.chkShowSubscriptionPaidItemsOnInvoice.Size = New System.Drawing.Size(516, 24)
        Me.chkShowSubscriptionPaidItemsOnInvoice.TabIndex = 25
        Me.chkShowSubscriptionPaidItemsOnInvoice.Text = "Show items covered by subscriptions on invoice."
    End Sub

End Class
