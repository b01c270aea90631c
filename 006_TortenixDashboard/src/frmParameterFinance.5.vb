' Ties the finance form's school, MC and group charging options to the overall-highest-charge
' checkbox. When it is checked, every radio button in all three groups is disabled, each group is
' set to plain per-lesson or per-membership charging, the multi-discount panels are hidden and all
' fifteen discount fields are set to zero. When it is unchecked, only the radio buttons are
' enabled again.
Partial Public Class frmParameterFinance
	Inherits frmSingleBase

    Private Sub SetChargeOptionEnabledByHighestOverallCharge()
        If chkOverallHighestCharge.Checked Then

            Me.rbSChargeEachLesson.Enabled = False
            Me.rbSSingleHighestCharge.Enabled = False
            Me.rbSMutiValue.Enabled = False
            Me.rbSMutiPercentage.Enabled = False
            Me.pnlSchoolMultiActivityDiscount.Visible = False

            Me.rbMCChargeForEachLesson.Enabled = False
            Me.rbMCFreeIfPayingForSchool.Enabled = False
            Me.rbMCSingleHighestCharge.Enabled = False
            Me.rbMCMutiValue.Enabled = False
            Me.rbMCMutiPercentage.Enabled = False
            Me.pnlMCMultiActivityDiscount.Visible = False

            Me.rbEChargeForEachMembership.Enabled = False
            Me.rbEFreeIfPayingForSchool.Enabled = False
            Me.rbEFreeIfPayingForCentre.Enabled = False
            Me.rbEFreeIfPayingForSchoolOrCentre.Enabled = False
            Me.rbESingleHighestChargeGroup.Enabled = False
            Me.rbEMutiValue.Enabled = False
            Me.rbEMutiPercentage.Enabled = False
            Me.pnlGroupMultiMemberDiscount.Visible = False

            ' Checking a radio button clears the others in its container, so this overrides any
            ' earlier choice. Code can still check a button after it has been disabled.
            Me.rbSChargeEachLesson.Checked = True
            Me.rbMCChargeForEachLesson.Checked = True
            Me.rbEChargeForEachMembership.Checked = True

            ' The integer 0 becomes the text "0" through implicit conversion. Zeroing keeps
            ' discounts entered in the panels that are now hidden from being kept.
            Me.txtSchool1Discount.Text = 0
            Me.txtSchool2Discount.Text = 0
            Me.txtSchool3Discount.Text = 0
            Me.txtSchool4Discount.Text = 0
            Me.txtSchool5Discount.Text = 0
            Me.txtMC1Discount.Text = 0
            Me.txtMC2Discount.Text = 0
            Me.txtMC3Discount.Text = 0
            Me.txtMC4Discount.Text = 0
            Me.txtMC5Discount.Text = 0
            Me.txtGroup1Discount.Text = 0
            Me.txtGroup2Discount.Text = 0
            Me.txtGroup3Discount.Text = 0
            Me.txtGroup4Discount.Text = 0
            Me.txtGroup5Discount.Text = 0
        Else


            ' Only enabled state comes back here. The selections stay on the per-item options, the
            ' discount fields stay at zero and the panels stay hidden until something else changes
            ' them.
            Me.rbSChargeEachLesson.Enabled = True
            Me.rbSSingleHighestCharge.Enabled = True
            Me.rbSMutiValue.Enabled = True
            Me.rbSMutiPercentage.Enabled = True

            Me.rbMCChargeForEachLesson.Enabled = True
            Me.rbMCFreeIfPayingForSchool.Enabled = True
            Me.rbMCSingleHighestCharge.Enabled = True
            Me.rbMCMutiValue.Enabled = True
            Me.rbMCMutiPercentage.Enabled = True

            Me.rbEChargeForEachMembership.Enabled = True
            Me.rbEFreeIfPayingForSchool.Enabled = True
            Me.rbEFreeIfPayingForCentre.Enabled = True
            Me.rbEFreeIfPayingForSchoolOrCentre.Enabled = True
            Me.rbESingleHighestChargeGroup.Enabled = True
            Me.rbEMutiValue.Enabled = True
            Me.rbEMutiPercentage.Enabled = True

        End If

    End Sub



End Class
