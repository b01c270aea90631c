Partial Class frmParameterFinance
    Inherits frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim UltraToolTipInfo145 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show items on the payer invoice that are covered by the subscription ", Infragistics.Win.ToolTipImage.Default, "Show Subscription Items", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo146 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo147 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fifth (or more) activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo148 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the fourth activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo149 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the third activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo150 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the second activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo151 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount of the first activity purchased", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo152 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo153 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge only for the single highest charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo154 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to charge for each subscription", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo155 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the subcription enrolment fee amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo156 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the text to accompany the subscription enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo157 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include an enrolment fee for the first term of the first subscription", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo158 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to include an enrolment fee for the first term of each subscription", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo159 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to have no enrolment fee", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo160 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to apply subscription enrolment remission only if it is 100% remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo161 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to apply subscription enrolment remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo162 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to not apply remission", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo163 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount for the fifth (or above) sibling", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo164 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount for the fourth sibling", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo165 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount for the third sibling", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo166 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount for the second sibling", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo167 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the discount for the first sibling", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo168 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to give a sibling discount as a specific percentage", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo169 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to give a sibling discount as a specific amount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo170 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select to give no sibling discount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo171 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply sibling discount to subscriptions", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo172 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply sibling discount even when multi-activity discount is given", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo173 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include adults in sibling discount", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo174 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply sibling discount to instrument hire", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo175 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply sibling discount to school tuition", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo176 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply sibling discount to centre tuition", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo177 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to apply sibling discount to group fees", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo178 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the resource's Serial Number on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo179 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the resource's Ref ID on the invoice", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        UltraToolTipInfo145.ToolTipText = "Show items on the payer invoice that are covered by the subscription "
        UltraToolTipInfo145.ToolTipTitle = "Show Subscription Items"
        UltraToolTipManager1.SetUltraToolTip(Me.chkShowSubscriptionPaidItemsOnInvoice, UltraToolTipInfo145)
        Appearance161.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox5.Appearance = Appearance161
        Me.UltraGroupBox5.Controls.Add(Me.rbSubMutiPercentage)
        Me.UltraGroupBox5.Controls.Add(Me.pnlSubMultiMemberDiscount)
        Me.UltraGroupBox5.Controls.Add(Me.rbSubMutiValue)
        Me.UltraGroupBox5.Controls.Add(Me.rbSubSingleHighestChargeGroup)
        Me.UltraGroupBox5.Controls.Add(Me.rbSubChargeForEachSubscription)
        Me.UltraGroupBox5.Location = New System.Drawing.Point(10, 3)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(297, 321)
        Me.UltraGroupBox5.TabIndex = 9
        Me.UltraGroupBox5.Text = "Subscription Membership"
        '
        'rbSubMutiPercentage
        '
        Me.rbSubMutiPercentage.Location = New System.Drawing.Point(20, 111)
        Me.rbSubMutiPercentage.Name = "rbSubMutiPercentage"
        Me.rbSubMutiPercentage.Size = New System.Drawing.Size(235, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubMutiPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubMutiPercentage.TabIndex = 4
        Me.rbSubMutiPercentage.Text = "Multi Subscription Percentage Discount"
        UltraToolTipInfo146.ToolTipTextFormatted = "Select to include a multi subscription percentage&edsp;<br/>discount where there i" &
    "s a specified percentage <br/>discount for each extra subscription purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubMutiPercentage, UltraToolTipInfo146)
        '
        'pnlSubMultiMemberDiscount
        '
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.txtSub5Discount)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.UltraLabel4)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.txtSub4Discount)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.UltraLabel5)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.txtSub3Discount)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.UltraLabel6)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.txtSub2Discount)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.UltraLabel7)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.txtSub1Discount)
        Me.pnlSubMultiMemberDiscount.Controls.Add(Me.UltraLabel8)
        Me.pnlSubMultiMemberDiscount.Location = New System.Drawing.Point(17, 138)
        Me.pnlSubMultiMemberDiscount.Name = "pnlSubMultiMemberDiscount"
        Me.pnlSubMultiMemberDiscount.Size = New System.Drawing.Size(207, 111)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSubMultiMemberDiscount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSubMultiMemberDiscount.TabIndex = 3
        '
        'txtSub5Discount
        '
        Appearance162.TextHAlignAsString = "Right"
        Me.txtSub5Discount.Appearance = Appearance162
        Me.txtSub5Discount.Location = New System.Drawing.Point(150, 85)
        Me.txtSub5Discount.Name = "txtSub5Discount"
        Me.txtSub5Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSub5Discount.TabIndex = 40
        Me.txtSub5Discount.Text = "0"
        UltraToolTipInfo147.ToolTipText = "Enter the discount of the fifth (or more) activity purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSub5Discount, UltraToolTipInfo147)
        '
        'UltraLabel4
        '
        Appearance163.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance163
        Me.UltraLabel4.Location = New System.Drawing.Point(3, 88)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(136, 21)
        Me.UltraLabel4.TabIndex = 39
        Me.UltraLabel4.Text = "5 or More Subscriptions"
        '
        'txtSub4Discount
        '
        Appearance164.TextHAlignAsString = "Right"
        Me.txtSub4Discount.Appearance = Appearance164
        Me.txtSub4Discount.Location = New System.Drawing.Point(150, 64)
        Me.txtSub4Discount.Name = "txtSub4Discount"
        Me.txtSub4Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSub4Discount.TabIndex = 38
        Me.txtSub4Discount.Text = "0"
        UltraToolTipInfo148.ToolTipText = "Enter the discount of the fourth activity purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSub4Discount, UltraToolTipInfo148)
        '
        'UltraLabel5
        '
        Appearance165.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance165
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Location = New System.Drawing.Point(35, 68)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(104, 23)
        Me.UltraLabel5.TabIndex = 37
        Me.UltraLabel5.Text = "4th Subscription"
        '
        'txtSub3Discount
        '
        Appearance166.TextHAlignAsString = "Right"
        Me.txtSub3Discount.Appearance = Appearance166
        Me.txtSub3Discount.Location = New System.Drawing.Point(150, 43)
        Me.txtSub3Discount.Name = "txtSub3Discount"
        Me.txtSub3Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSub3Discount.TabIndex = 36
        Me.txtSub3Discount.Text = "0"
        UltraToolTipInfo149.ToolTipText = "Enter the discount of the third activity purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSub3Discount, UltraToolTipInfo149)
        '
        'UltraLabel6
        '
        Appearance167.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance167
        Me.UltraLabel6.Location = New System.Drawing.Point(35, 47)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(104, 24)
        Me.UltraLabel6.TabIndex = 35
        Me.UltraLabel6.Text = "3rd Subscription"
        '
        'txtSub2Discount
        '
        Appearance168.TextHAlignAsString = "Right"
        Me.txtSub2Discount.Appearance = Appearance168
        Me.txtSub2Discount.Location = New System.Drawing.Point(150, 23)
        Me.txtSub2Discount.Name = "txtSub2Discount"
        Me.txtSub2Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSub2Discount.TabIndex = 34
        Me.txtSub2Discount.Text = "0"
        UltraToolTipInfo150.ToolTipText = "Enter the discount of the second activity purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSub2Discount, UltraToolTipInfo150)
        '
        'UltraLabel7
        '
        Appearance169.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance169
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Location = New System.Drawing.Point(35, 26)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(104, 24)
        Me.UltraLabel7.TabIndex = 33
        Me.UltraLabel7.Text = "2nd Subscription"
        '
        'txtSub1Discount
        '
        Appearance170.TextHAlignAsString = "Right"
        Me.txtSub1Discount.Appearance = Appearance170
        Me.txtSub1Discount.Location = New System.Drawing.Point(150, 2)
        Me.txtSub1Discount.Name = "txtSub1Discount"
        Me.txtSub1Discount.Size = New System.Drawing.Size(47, 21)
        Me.txtSub1Discount.TabIndex = 32
        Me.txtSub1Discount.Text = "0"
        UltraToolTipInfo151.ToolTipText = "Enter the discount of the first activity purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSub1Discount, UltraToolTipInfo151)
        '
        'UltraLabel8
        '
        Appearance171.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance171
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Location = New System.Drawing.Point(35, 5)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(104, 24)
        Me.UltraLabel8.TabIndex = 31
        Me.UltraLabel8.Text = "1st Subscription"
        '
        'rbSubMutiValue
        '
        Me.rbSubMutiValue.Location = New System.Drawing.Point(20, 84)
        Me.rbSubMutiValue.Name = "rbSubMutiValue"
        Me.rbSubMutiValue.Size = New System.Drawing.Size(235, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubMutiValue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubMutiValue.TabIndex = 2
        Me.rbSubMutiValue.Text = "Multi Subscription Value Discount"
        UltraToolTipInfo152.ToolTipTextFormatted = "Select to include a multi subscription value discount&edsp;<br/>where there is a " &
    "specified monetary value <br/>discount for each extra subscription purchased"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubMutiValue, UltraToolTipInfo152)
        '
        'rbSubSingleHighestChargeGroup
        '
        Me.rbSubSingleHighestChargeGroup.Location = New System.Drawing.Point(20, 57)
        Me.rbSubSingleHighestChargeGroup.Name = "rbSubSingleHighestChargeGroup"
        Me.rbSubSingleHighestChargeGroup.Size = New System.Drawing.Size(152, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubSingleHighestChargeGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubSingleHighestChargeGroup.TabIndex = 1
        Me.rbSubSingleHighestChargeGroup.Text = "Single Highest Charge"
        UltraToolTipInfo153.ToolTipText = "Select to charge only for the single highest charge"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubSingleHighestChargeGroup, UltraToolTipInfo153)
        '
        'rbSubChargeForEachSubscription
        '
        Me.rbSubChargeForEachSubscription.Checked = True
        Me.rbSubChargeForEachSubscription.Location = New System.Drawing.Point(20, 30)
        Me.rbSubChargeForEachSubscription.Name = "rbSubChargeForEachSubscription"
        Me.rbSubChargeForEachSubscription.Size = New System.Drawing.Size(204, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubChargeForEachSubscription, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubChargeForEachSubscription.TabIndex = 0
        Me.rbSubChargeForEachSubscription.TabStop = True
        Me.rbSubChargeForEachSubscription.Text = "Charge for each Subscription"
        UltraToolTipInfo154.ToolTipText = "Select to charge for each subscription"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubChargeForEachSubscription, UltraToolTipInfo154)
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox3.Controls.Add(Me.curSubscriptionEnrolmentFee)
        Me.UltraGroupBox3.Controls.Add(Me.txtSubscriptionEnrolmentText)
        Me.UltraGroupBox3.Controls.Add(Me.lblSubscriptionEnrolmentText)
        Me.UltraGroupBox3.Controls.Add(Me.lblSubscriptionEnrolmentFee)
        Me.UltraGroupBox3.Controls.Add(Me.rbSubEnrolmentFeeFirstTermFirstLesson)
        Me.UltraGroupBox3.Controls.Add(Me.rbSubEnrolmentFeeForFirstTermOnly)
        Me.UltraGroupBox3.Controls.Add(Me.rbSubNoEnrolmentFee)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(313, 3)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(336, 190)
        Me.UltraGroupBox3.TabIndex = 8
        Me.UltraGroupBox3.Text = "Subscription Enrolment Fee"
        '
        'curSubscriptionEnrolmentFee
        '
        Me.curSubscriptionEnrolmentFee.Location = New System.Drawing.Point(51, 114)
        Me.curSubscriptionEnrolmentFee.MaskInput = "£nnn.nn"
        Me.curSubscriptionEnrolmentFee.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.curSubscriptionEnrolmentFee.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.curSubscriptionEnrolmentFee.Name = "curSubscriptionEnrolmentFee"
        Me.curSubscriptionEnrolmentFee.Size = New System.Drawing.Size(52, 21)
        Me.curSubscriptionEnrolmentFee.TabIndex = 7
        UltraToolTipInfo155.ToolTipText = "Enter the subcription enrolment fee amount"
        UltraToolTipManager1.SetUltraToolTip(Me.curSubscriptionEnrolmentFee, UltraToolTipInfo155)
        '
        'txtSubscriptionEnrolmentText
        '
        Me.txtSubscriptionEnrolmentText.Location = New System.Drawing.Point(51, 146)
        Me.txtSubscriptionEnrolmentText.Name = "txtSubscriptionEnrolmentText"
        Me.txtSubscriptionEnrolmentText.Size = New System.Drawing.Size(193, 21)
        Me.txtSubscriptionEnrolmentText.TabIndex = 6
        Me.txtSubscriptionEnrolmentText.Text = "Enrolment Fee"
        UltraToolTipInfo156.ToolTipText = "Enter the text to accompany the subscription enrolment fee"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSubscriptionEnrolmentText, UltraToolTipInfo156)
        '
        'lblSubscriptionEnrolmentText
        '
        Me.lblSubscriptionEnrolmentText.Location = New System.Drawing.Point(19, 148)
        Me.lblSubscriptionEnrolmentText.Name = "lblSubscriptionEnrolmentText"
        Me.lblSubscriptionEnrolmentText.Size = New System.Drawing.Size(32, 24)
        Me.lblSubscriptionEnrolmentText.TabIndex = 5
        Me.lblSubscriptionEnrolmentText.Text = "Text:"
        '
        'lblSubscriptionEnrolmentFee
        '
        Me.lblSubscriptionEnrolmentFee.Location = New System.Drawing.Point(19, 118)
        Me.lblSubscriptionEnrolmentFee.Name = "lblSubscriptionEnrolmentFee"
        Me.lblSubscriptionEnrolmentFee.Size = New System.Drawing.Size(32, 24)
        Me.lblSubscriptionEnrolmentFee.TabIndex = 3
        Me.lblSubscriptionEnrolmentFee.Text = "Fee:"
        '
        'rbSubEnrolmentFeeFirstTermFirstLesson
        '
        Me.rbSubEnrolmentFeeFirstTermFirstLesson.Location = New System.Drawing.Point(17, 48)
        Me.rbSubEnrolmentFeeFirstTermFirstLesson.Name = "rbSubEnrolmentFeeFirstTermFirstLesson"
        Me.rbSubEnrolmentFeeFirstTermFirstLesson.Size = New System.Drawing.Size(313, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubEnrolmentFeeFirstTermFirstLesson, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubEnrolmentFeeFirstTermFirstLesson.TabIndex = 2
        Me.rbSubEnrolmentFeeFirstTermFirstLesson.Text = "Enrolment fee for first term of first subscription"
        UltraToolTipInfo157.ToolTipText = "Select to include an enrolment fee for the first term of the first subscription"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubEnrolmentFeeFirstTermFirstLesson, UltraToolTipInfo157)
        '
        'rbSubEnrolmentFeeForFirstTermOnly
        '
        Me.rbSubEnrolmentFeeForFirstTermOnly.Location = New System.Drawing.Point(17, 75)
        Me.rbSubEnrolmentFeeForFirstTermOnly.Name = "rbSubEnrolmentFeeForFirstTermOnly"
        Me.rbSubEnrolmentFeeForFirstTermOnly.Size = New System.Drawing.Size(313, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubEnrolmentFeeForFirstTermOnly, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubEnrolmentFeeForFirstTermOnly.TabIndex = 1
        Me.rbSubEnrolmentFeeForFirstTermOnly.Text = "Enrolment fee for first term of each subscription"
        UltraToolTipInfo158.ToolTipText = "Select to include an enrolment fee for the first term of each subscription"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubEnrolmentFeeForFirstTermOnly, UltraToolTipInfo158)
        '
        'rbSubNoEnrolmentFee
        '
        Me.rbSubNoEnrolmentFee.Checked = True
        Me.rbSubNoEnrolmentFee.Location = New System.Drawing.Point(17, 21)
        Me.rbSubNoEnrolmentFee.Name = "rbSubNoEnrolmentFee"
        Me.rbSubNoEnrolmentFee.Size = New System.Drawing.Size(117, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubNoEnrolmentFee, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubNoEnrolmentFee.TabIndex = 0
        Me.rbSubNoEnrolmentFee.TabStop = True
        Me.rbSubNoEnrolmentFee.Text = "No enrolment fee"
        UltraToolTipInfo159.ToolTipText = "Select to have no enrolment fee"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubNoEnrolmentFee, UltraToolTipInfo159)
        '
        'UltraGroupBox4
        '
        Appearance172.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox4.Appearance = Appearance172
        Me.UltraGroupBox4.Controls.Add(Me.rbSubZeroEnrolment)
        Me.UltraGroupBox4.Controls.Add(Me.rbSubApplyRemission)
        Me.UltraGroupBox4.Controls.Add(Me.rbSubNoRemission)
        Me.UltraGroupBox4.Location = New System.Drawing.Point(313, 199)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(336, 125)
        Me.UltraGroupBox4.TabIndex = 7
        Me.UltraGroupBox4.Text = "Subscription Enrolment Remission"
        '
        'rbSubZeroEnrolment
        '
        Me.rbSubZeroEnrolment.Location = New System.Drawing.Point(18, 84)
        Me.rbSubZeroEnrolment.Name = "rbSubZeroEnrolment"
        Me.rbSubZeroEnrolment.Size = New System.Drawing.Size(232, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubZeroEnrolment, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubZeroEnrolment.TabIndex = 2
        Me.rbSubZeroEnrolment.Text = "Apply remission only if 100% remission"
        UltraToolTipInfo160.ToolTipText = "Select to apply subscription enrolment remission only if it is 100% remission"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubZeroEnrolment, UltraToolTipInfo160)
        '
        'rbSubApplyRemission
        '
        Me.rbSubApplyRemission.Location = New System.Drawing.Point(18, 57)
        Me.rbSubApplyRemission.Name = "rbSubApplyRemission"
        Me.rbSubApplyRemission.Size = New System.Drawing.Size(152, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubApplyRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubApplyRemission.TabIndex = 1
        Me.rbSubApplyRemission.Text = "Apply remission"
        UltraToolTipInfo161.ToolTipText = "Select to apply subscription enrolment remission"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubApplyRemission, UltraToolTipInfo161)
        '
        'rbSubNoRemission
        '
        Me.rbSubNoRemission.Checked = True
        Me.rbSubNoRemission.Location = New System.Drawing.Point(18, 30)
        Me.rbSubNoRemission.Name = "rbSubNoRemission"
        Me.rbSubNoRemission.Size = New System.Drawing.Size(152, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbSubNoRemission, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbSubNoRemission.TabIndex = 0
        Me.rbSubNoRemission.TabStop = True
        Me.rbSubNoRemission.Text = "Do not apply remission"
        UltraToolTipInfo162.ToolTipText = "Select to not apply remission"
        UltraToolTipManager1.SetUltraToolTip(Me.rbSubNoRemission, UltraToolTipInfo162)
        '
        'tpSiblings
        '
        Me.tpSiblings.Controls.Add(Me.gbxSiblingAmount)
        Me.tpSiblings.Controls.Add(Me.gbSiblings)
        Me.tpSiblings.Controls.Add(Me.gbApplyDiscount)
        Me.tpSiblings.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpSiblings.Name = "tpSiblings"
        Me.tpSiblings.Size = New System.Drawing.Size(900, 425)
        '
        'gbxSiblingAmount
        '
        Me.gbxSiblingAmount.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxSiblingAmount.Controls.Add(Me.txtFifthDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.lbl5thDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.txtFourthDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.lbl4thDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.txtThirdDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.lbl3rdDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.txtSecondDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.lbl2ndDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.txtFirstDiscount)
        Me.gbxSiblingAmount.Controls.Add(Me.lblIstChild)
        Me.gbxSiblingAmount.Location = New System.Drawing.Point(261, 3)
        Me.gbxSiblingAmount.Name = "gbxSiblingAmount"
        Me.gbxSiblingAmount.Size = New System.Drawing.Size(280, 260)
        Me.gbxSiblingAmount.TabIndex = 6
        Me.gbxSiblingAmount.Text = "Sibling Discount Amounts"
        Me.gbxSiblingAmount.Visible = False
        '
        'txtFifthDiscount
        '
        Appearance173.TextHAlignAsString = "Right"
        Me.txtFifthDiscount.Appearance = Appearance173
        Me.txtFifthDiscount.Location = New System.Drawing.Point(142, 137)
        Me.txtFifthDiscount.Name = "txtFifthDiscount"
        Me.txtFifthDiscount.Size = New System.Drawing.Size(48, 21)
        Me.txtFifthDiscount.TabIndex = 20
        Me.txtFifthDiscount.Text = "0"
        UltraToolTipInfo163.ToolTipText = "Enter the discount for the fifth (or above) sibling"
        UltraToolTipManager1.SetUltraToolTip(Me.txtFifthDiscount, UltraToolTipInfo163)
        '
        'lbl5thDiscount
        '
        Me.lbl5thDiscount.Location = New System.Drawing.Point(6, 141)
        Me.lbl5thDiscount.Name = "lbl5thDiscount"
        Me.lbl5thDiscount.Size = New System.Drawing.Size(136, 24)
        Me.lbl5thDiscount.TabIndex = 19
        Me.lbl5thDiscount.Text = "5th/above Child Discount:"
        '
        'txtFourthDiscount
        '
        Appearance174.TextHAlignAsString = "Right"
        Me.txtFourthDiscount.Appearance = Appearance174
        Me.txtFourthDiscount.Location = New System.Drawing.Point(142, 112)
        Me.txtFourthDiscount.Name = "txtFourthDiscount"
        Me.txtFourthDiscount.Size = New System.Drawing.Size(48, 21)
        Me.txtFourthDiscount.TabIndex = 18
        Me.txtFourthDiscount.Text = "0"
        UltraToolTipInfo164.ToolTipText = "Enter the discount for the fourth sibling"
        UltraToolTipManager1.SetUltraToolTip(Me.txtFourthDiscount, UltraToolTipInfo164)
        '
        'lbl4thDiscount
        '
        Me.lbl4thDiscount.Location = New System.Drawing.Point(38, 116)
        Me.lbl4thDiscount.Name = "lbl4thDiscount"
        Me.lbl4thDiscount.Size = New System.Drawing.Size(104, 24)
        Me.lbl4thDiscount.TabIndex = 17
        Me.lbl4thDiscount.Text = "4th Child Discount:"
        '
        'txtThirdDiscount
        '
        Appearance175.TextHAlignAsString = "Right"
        Me.txtThirdDiscount.Appearance = Appearance175
        Me.txtThirdDiscount.Location = New System.Drawing.Point(142, 87)
        Me.txtThirdDiscount.Name = "txtThirdDiscount"
        Me.txtThirdDiscount.Size = New System.Drawing.Size(48, 21)
        Me.txtThirdDiscount.TabIndex = 16
        Me.txtThirdDiscount.Text = "0"
        UltraToolTipInfo165.ToolTipText = "Enter the discount for the third sibling"
        UltraToolTipManager1.SetUltraToolTip(Me.txtThirdDiscount, UltraToolTipInfo165)
        '
        'lbl3rdDiscount
        '
        Me.lbl3rdDiscount.BackColorInternal = System.Drawing.Color.Transparent
        Me.lbl3rdDiscount.Location = New System.Drawing.Point(38, 91)
        Me.lbl3rdDiscount.Name = "lbl3rdDiscount"
        Me.lbl3rdDiscount.Size = New System.Drawing.Size(104, 24)
        Me.lbl3rdDiscount.TabIndex = 15
        Me.lbl3rdDiscount.Text = "3rd Child Discount:"
        '
        'txtSecondDiscount
        '
        Appearance176.TextHAlignAsString = "Right"
        Me.txtSecondDiscount.Appearance = Appearance176
        Me.txtSecondDiscount.Location = New System.Drawing.Point(142, 63)
        Me.txtSecondDiscount.Name = "txtSecondDiscount"
        Me.txtSecondDiscount.Size = New System.Drawing.Size(48, 21)
        Me.txtSecondDiscount.TabIndex = 14
        Me.txtSecondDiscount.Text = "0"
        UltraToolTipInfo166.ToolTipText = "Enter the discount for the second sibling"
        UltraToolTipManager1.SetUltraToolTip(Me.txtSecondDiscount, UltraToolTipInfo166)
        '
        'lbl2ndDiscount
        '
        Me.lbl2ndDiscount.Location = New System.Drawing.Point(38, 67)
        Me.lbl2ndDiscount.Name = "lbl2ndDiscount"
        Me.lbl2ndDiscount.Size = New System.Drawing.Size(104, 24)
        Me.lbl2ndDiscount.TabIndex = 13
        Me.lbl2ndDiscount.Text = "2nd Child Discount:"
        '
        'txtFirstDiscount
        '
        Appearance177.TextHAlignAsString = "Right"
        Me.txtFirstDiscount.Appearance = Appearance177
        Me.txtFirstDiscount.Location = New System.Drawing.Point(142, 39)
        Me.txtFirstDiscount.Name = "txtFirstDiscount"
        Me.txtFirstDiscount.Size = New System.Drawing.Size(48, 21)
        Me.txtFirstDiscount.TabIndex = 12
        Me.txtFirstDiscount.Text = "0"
        UltraToolTipInfo167.ToolTipText = "Enter the discount for the first sibling"
        UltraToolTipManager1.SetUltraToolTip(Me.txtFirstDiscount, UltraToolTipInfo167)
        '
        'lblIstChild
        '
        Me.lblIstChild.Location = New System.Drawing.Point(38, 43)
        Me.lblIstChild.Name = "lblIstChild"
        Me.lblIstChild.Size = New System.Drawing.Size(104, 24)
        Me.lblIstChild.TabIndex = 11
        Me.lblIstChild.Text = "1st Child Discount:"
        '
        'gbSiblings
        '
        Me.gbSiblings.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbSiblings.Controls.Add(Me.rbDiscountPercentage)
        Me.gbSiblings.Controls.Add(Me.rbDiscountAmount)
        Me.gbSiblings.Controls.Add(Me.rbNoDiscount)
        Me.gbSiblings.Location = New System.Drawing.Point(10, 3)
        Me.gbSiblings.Name = "gbSiblings"
        Me.gbSiblings.Size = New System.Drawing.Size(245, 260)
        Me.gbSiblings.TabIndex = 4
        Me.gbSiblings.Text = "Sibling Discount"
        '
        'rbDiscountPercentage
        '
        Me.rbDiscountPercentage.BackColor = System.Drawing.Color.Transparent
        Me.rbDiscountPercentage.Location = New System.Drawing.Point(18, 85)
        Me.rbDiscountPercentage.Name = "rbDiscountPercentage"
        Me.rbDiscountPercentage.Size = New System.Drawing.Size(184, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbDiscountPercentage, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbDiscountPercentage.TabIndex = 2
        Me.rbDiscountPercentage.Text = "Discount Given as percentage"
        UltraToolTipInfo168.ToolTipText = "Select to give a sibling discount as a specific percentage"
        UltraToolTipManager1.SetUltraToolTip(Me.rbDiscountPercentage, UltraToolTipInfo168)
        Me.rbDiscountPercentage.UseVisualStyleBackColor = False
        '
        'rbDiscountAmount
        '
        Me.rbDiscountAmount.BackColor = System.Drawing.Color.Transparent
        Me.rbDiscountAmount.Location = New System.Drawing.Point(18, 61)
        Me.rbDiscountAmount.Name = "rbDiscountAmount"
        Me.rbDiscountAmount.Size = New System.Drawing.Size(184, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbDiscountAmount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbDiscountAmount.TabIndex = 1
        Me.rbDiscountAmount.Text = "Discount Given as amount"
        UltraToolTipInfo169.ToolTipText = "Select to give a sibling discount as a specific amount"
        UltraToolTipManager1.SetUltraToolTip(Me.rbDiscountAmount, UltraToolTipInfo169)
        Me.rbDiscountAmount.UseVisualStyleBackColor = False
        '
        'rbNoDiscount
        '
        Me.rbNoDiscount.BackColor = System.Drawing.Color.Transparent
        Me.rbNoDiscount.Checked = True
        Me.rbNoDiscount.Location = New System.Drawing.Point(18, 37)
        Me.rbNoDiscount.Name = "rbNoDiscount"
        Me.rbNoDiscount.Size = New System.Drawing.Size(184, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbNoDiscount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbNoDiscount.TabIndex = 0
        Me.rbNoDiscount.TabStop = True
        Me.rbNoDiscount.Text = "No Discount Given"
        UltraToolTipInfo170.ToolTipText = "Select to give no sibling discount"
        UltraToolTipManager1.SetUltraToolTip(Me.rbNoDiscount, UltraToolTipInfo170)
        Me.rbNoDiscount.UseVisualStyleBackColor = False
        '
        'gbApplyDiscount
        '
        Me.gbApplyDiscount.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbApplyDiscount.Controls.Add(Me.chkSubscription)
        Me.gbApplyDiscount.Controls.Add(Me.chkSiblingDiscountApplyIfMultiActivityDiscount)
        Me.gbApplyDiscount.Controls.Add(Me.chkIncludeAdultsInSiblingDiscount)
        Me.gbApplyDiscount.Controls.Add(Me.ckbInstrumentHire)
        Me.gbApplyDiscount.Controls.Add(Me.ckbSchoolTuition)
        Me.gbApplyDiscount.Controls.Add(Me.ckbMusicTuition)
        Me.gbApplyDiscount.Controls.Add(Me.ckbGroupMembership)
        Me.gbApplyDiscount.Location = New System.Drawing.Point(547, 3)
        Me.gbApplyDiscount.Name = "gbApplyDiscount"
        Me.gbApplyDiscount.Size = New System.Drawing.Size(312, 260)
        Me.gbApplyDiscount.TabIndex = 5
        Me.gbApplyDiscount.Text = "Apply Discount To"
        '
        'chkSubscription
        '
        Me.chkSubscription.BackColor = System.Drawing.Color.Transparent
        Me.chkSubscription.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSubscription.Location = New System.Drawing.Point(25, 136)
        Me.chkSubscription.Name = "chkSubscription"
        Me.chkSubscription.Size = New System.Drawing.Size(135, 24)
        Me.chkSubscription.TabIndex = 10
        Me.chkSubscription.Text = "Subscriptions"
        UltraToolTipInfo171.ToolTipText = "Tick to apply sibling discount to subscriptions"
        UltraToolTipManager1.SetUltraToolTip(Me.chkSubscription, UltraToolTipInfo171)
        '
        'chkSiblingDiscountApplyIfMultiActivityDiscount
        '
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.Location = New System.Drawing.Point(25, 213)
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.Name = "chkSiblingDiscountApplyIfMultiActivityDiscount"
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.Size = New System.Drawing.Size(281, 24)
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.TabIndex = 9
        Me.chkSiblingDiscountApplyIfMultiActivityDiscount.Text = "Apply even when multi-activity discount given. "
        UltraToolTipInfo172.ToolTipText = "Tick to apply sibling discount even when multi-activity discount is given"
        UltraToolTipManager1.SetUltraToolTip(Me.chkSiblingDiscountApplyIfMultiActivityDiscount, UltraToolTipInfo172)
        '
        'chkIncludeAdultsInSiblingDiscount
        '
        Me.chkIncludeAdultsInSiblingDiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeAdultsInSiblingDiscount.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeAdultsInSiblingDiscount.Location = New System.Drawing.Point(25, 183)
        Me.chkIncludeAdultsInSiblingDiscount.Name = "chkIncludeAdultsInSiblingDiscount"
        Me.chkIncludeAdultsInSiblingDiscount.Size = New System.Drawing.Size(249, 24)
        Me.chkIncludeAdultsInSiblingDiscount.TabIndex = 8
        Me.chkIncludeAdultsInSiblingDiscount.Text = "Include Adults in Sibling Discount"
        UltraToolTipInfo173.ToolTipText = "Tick to include adults in sibling discount"
        UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeAdultsInSiblingDiscount, UltraToolTipInfo173)
        '
        'ckbInstrumentHire
        '
        Me.ckbInstrumentHire.BackColor = System.Drawing.Color.Transparent
        Me.ckbInstrumentHire.BackColorInternal = System.Drawing.Color.Transparent
        Me.ckbInstrumentHire.Location = New System.Drawing.Point(25, 111)
        Me.ckbInstrumentHire.Name = "ckbInstrumentHire"
        Me.ckbInstrumentHire.Size = New System.Drawing.Size(135, 24)
        Me.ckbInstrumentHire.TabIndex = 7
        Me.ckbInstrumentHire.Text = "Instrument Hire"
        UltraToolTipInfo174.ToolTipText = "Tick to apply sibling discount to instrument hire"
        UltraToolTipManager1.SetUltraToolTip(Me.ckbInstrumentHire, UltraToolTipInfo174)
        '
        'ckbSchoolTuition
        '
        Me.ckbSchoolTuition.BackColor = System.Drawing.Color.Transparent
        Me.ckbSchoolTuition.BackColorInternal = System.Drawing.Color.Transparent
        Me.ckbSchoolTuition.Location = New System.Drawing.Point(25, 38)
        Me.ckbSchoolTuition.Name = "ckbSchoolTuition"
        Me.ckbSchoolTuition.Size = New System.Drawing.Size(120, 24)
        Me.ckbSchoolTuition.TabIndex = 6
        Me.ckbSchoolTuition.Text = "School Tuition"
        UltraToolTipInfo175.ToolTipText = "Tick to apply sibling discount to school tuition"
        UltraToolTipManager1.SetUltraToolTip(Me.ckbSchoolTuition, UltraToolTipInfo175)
        '
        'ckbMusicTuition
        '
        Me.ckbMusicTuition.BackColor = System.Drawing.Color.Transparent
        Me.ckbMusicTuition.BackColorInternal = System.Drawing.Color.Transparent
        Me.ckbMusicTuition.Location = New System.Drawing.Point(25, 62)
        Me.ckbMusicTuition.Name = "ckbMusicTuition"
        Me.ckbMusicTuition.Size = New System.Drawing.Size(128, 24)
        Me.ckbMusicTuition.TabIndex = 3
        Me.ckbMusicTuition.Text = "Centre Tuition"
        UltraToolTipInfo176.ToolTipText = "Tick to apply sibling discount to centre tuition"
        UltraToolTipManager1.SetUltraToolTip(Me.ckbMusicTuition, UltraToolTipInfo176)
        '
        'ckbGroupMembership
        '
        Me.ckbGroupMembership.BackColor = System.Drawing.Color.Transparent
        Me.ckbGroupMembership.BackColorInternal = System.Drawing.Color.Transparent
        Me.ckbGroupMembership.Location = New System.Drawing.Point(25, 86)
        Me.ckbGroupMembership.Name = "ckbGroupMembership"
        Me.ckbGroupMembership.Size = New System.Drawing.Size(169, 24)
        Me.ckbGroupMembership.TabIndex = 4
        Me.ckbGroupMembership.Text = "Groups"
        UltraToolTipInfo177.ToolTipText = "Tick to apply sibling discount to group fees"
        UltraToolTipManager1.SetUltraToolTip(Me.ckbGroupMembership, UltraToolTipInfo177)
        '
        'tpInstruments
        '
        Me.tpInstruments.Controls.Add(Me.chkIncSerialNoOnParentInvoice)
        Me.tpInstruments.Controls.Add(Me.chkIncRefIDOnParentInvoice)
        Me.tpInstruments.Location = New System.Drawing.Point(-5455, -5417)
        Me.tpInstruments.Name = "tpInstruments"
        Me.tpInstruments.Size = New System.Drawing.Size(900, 425)
        '
        'chkIncSerialNoOnParentInvoice
        '
        Me.chkIncSerialNoOnParentInvoice.Location = New System.Drawing.Point(33, 62)
        Me.chkIncSerialNoOnParentInvoice.Name = "chkIncSerialNoOnParentInvoice"
        Me.chkIncSerialNoOnParentInvoice.Size = New System.Drawing.Size(260, 24)
        Me.chkIncSerialNoOnParentInvoice.TabIndex = 19
        Me.chkIncSerialNoOnParentInvoice.Text = "Include Serial No on Invoice"
        UltraToolTipInfo178.ToolTipText = "Tick to include the resource's Serial Number on the invoice"
        UltraToolTipManager1.SetUltraToolTip(Me.chkIncSerialNoOnParentInvoice, UltraToolTipInfo178)
        '
        'chkIncRefIDOnParentInvoice
        '
        Me.chkIncRefIDOnParentInvoice.Location = New System.Drawing.Point(33, 35)
        Me.chkIncRefIDOnParentInvoice.Name = "chkIncRefIDOnParentInvoice"
        Me.chkIncRefIDOnParentInvoice.Size = New System.Drawing.Size(260, 23)
        Me.chkIncRefIDOnParentInvoice.TabIndex = 18
        Me.chkIncRefIDOnParentInvoice.Text = "Include Ref ID on Invoice"
        UltraToolTipInfo179.ToolTipText = "Tick to include the resource's Ref ID on the invoice"
        UltraToolTipManager1.SetUltraToolTip(Me.chkIncRefIDOnParentInvoice, UltraToolTipInfo179)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.curChaseValue)
        Me.UltraTabPageControl3.Controls.Add(Me.curIssueValue)
        Me.UltraTabPageControl3.Controls.Add(Me.chkIncludeFullRemissionPupilsInLetters)
        Me.UltraTabPageControl3.Controls.Add(Me.lblIssueLetters)
        Me.UltraTabPageControl3.Controls.Add(Me.nudTeacherSchoolLetterNo)
        Me.UltraTabPageControl3.Controls.Add(Me.nudDaysBeforeLetter4)
        Me.UltraTabPageControl3.Controls.Add(Me.lblLetter1)
        Me.UltraTabPageControl3.Controls.Add(Me.lblLetter2)
        Me.UltraTabPageControl3.Controls.Add(Me.lblNoOfLetters)
        Me.UltraTabPageControl3.Controls.Add(Me.nudNoOfLetters)
        Me.UltraTabPageControl3.Controls.Add(Me.ckbSendListDebtsSchools)
        Me.UltraTabPageControl3.Controls.Add(Me.lblLetter4)
        Me.UltraTabPageControl3.Controls.Add(Me.nudDaysBeforeLetter3)
        Me.UltraTabPageControl3.Controls.Add(Me.lblLetter3)
        Me.UltraTabPageControl3.Controls.Add(Me.lblTeacherSchoolLetter)
        Me.UltraTabPageControl3.Controls.Add(Me.lblIssueChaseLetters)
        Me.UltraTabPageControl3.Controls.Add(Me.nudDaysBeforeLetter2)
        Me.UltraTabPageControl3.Controls.Add(Me.nudDaysBeforeLetter1)
        Me.UltraTabPageControl3.Controls.Add(Me.ckbSendListDebtsTeachers)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-5455, -5417)
    End Sub

End Class
