' Event handlers for the finance parameter form keep the discount text boxes showing either a
' currency amount or a two-decimal percentage, and show or hide controls that depend on other
' choices. Each set of discount boxes follows its own radio buttons: a Validated or CheckedChanged
' handler passes the box to a Format helper. The helper uses GetNumericValue to strip a leading
' "£" or trailing "%" and rewrites the text in the mode that is now selected. The radio and
' discount-box handlers set Modified. The letter-count spinners reveal that many label and
' day-count pairs.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.IDataAccess.DataObject
Imports Newtonsoft.Json

Partial Public Class frmParameterFinance
    Inherits frmSingleBase

#Region "Events"

    ''' <summary>
    ''' Rewrites the fourth tier box after the user leaves it, using the amount/percentage radio
    ''' button. In amount mode "£12.5" becomes 12.5 and is written with the system "Currency"
    ''' format. In percentage mode "7.5%" becomes "7.50%". Val stops at the first character it
    ''' cannot read, so text such as "abc" becomes 0.
    ''' </summary>
    Private Sub txtFourthDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFourthDiscount.Validated
        If rbDiscountAmount.Checked Then
            ' Only a "£" prefix is removed before parsing. Any other leading symbol makes Val
            ' return 0.
            If txtFourthDiscount.Text.StartsWith("£") Then
                txtFourthDiscount.Text = Format(Val(Mid(txtFourthDiscount.Text, 2)), "Currency")
            Else
                txtFourthDiscount.Text = Format(Val(txtFourthDiscount.Text), "Currency")
            End If
        Else
            If txtFourthDiscount.Text.EndsWith("%") Then
                ' Drops the last character, the "%", before parsing, so the sign is never doubled
                ' when the box is formatted again.
                txtFourthDiscount.Text = Format(Val(txtFourthDiscount.Text.Substring(0, txtFourthDiscount.Text.Length - 1)), "0.00") & "%"
            Else
                txtFourthDiscount.Text = Format(Val(txtFourthDiscount.Text), "0.00") & "%"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same handling as the fourth-discount handler, applied to the fifth tier box.
    ''' </summary>
    Private Sub txtFifthDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFifthDiscount.Validated
        If rbDiscountAmount.Checked Then
            If txtFifthDiscount.Text.StartsWith("£") Then
                txtFifthDiscount.Text = Format(Val(Mid(txtFifthDiscount.Text, 2)), "Currency")
            Else
                txtFifthDiscount.Text = Format(Val(txtFifthDiscount.Text), "Currency")
            End If
        Else
            If txtFifthDiscount.Text.EndsWith("%") Then
                txtFifthDiscount.Text = Format(Val(txtFifthDiscount.Text.Substring(0, txtFifthDiscount.Text.Length - 1)), "0.00") & "%"
            Else
                txtFifthDiscount.Text = Format(Val(txtFifthDiscount.Text), "0.00") & "%"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reformats all five tier boxes in one pass for the current amount/percentage choice. Only the
    ''' first box's text is checked for a "£" or "%" marker, and that choice is then applied to all
    ''' five, so the boxes are expected to share one form.
    ''' </summary>
    Private Sub ValidateAmounts()
        If rbDiscountAmount.Checked Then
            If txtFirstDiscount.Text.StartsWith("£") Then
                ' Amount mode with "£" values: the first character is cut from each box and the
                ' number is formatted again as currency.
                txtFirstDiscount.Text = Format(Val(Mid(txtFirstDiscount.Text, 2)), "Currency")
                txtSecondDiscount.Text = Format(Val(Mid(txtSecondDiscount.Text, 2)), "Currency")
                txtThirdDiscount.Text = Format(Val(Mid(txtThirdDiscount.Text, 2)), "Currency")
                txtFourthDiscount.Text = Format(Val(Mid(txtFourthDiscount.Text, 2)), "Currency")
                txtFifthDiscount.Text = Format(Val(Mid(txtFifthDiscount.Text, 2)), "Currency")
            Else
                ' Amount mode while the boxes still hold percentages. The trailing "%" is removed
                ' and the remaining text goes straight to Format without passing through Val
                ' first.
                If txtFirstDiscount.Text.EndsWith("%") Then
                    txtFirstDiscount.Text = Format(Strings.Left(txtFirstDiscount.Text, txtFirstDiscount.Text.Length - 1), "Currency")
                    txtSecondDiscount.Text = Format(Strings.Left(txtSecondDiscount.Text, txtSecondDiscount.Text.Length - 1), "Currency")
                    txtThirdDiscount.Text = Format(Strings.Left(txtThirdDiscount.Text, txtThirdDiscount.Text.Length - 1), "Currency")
                    txtFourthDiscount.Text = Format(Strings.Left(txtFourthDiscount.Text, txtFourthDiscount.Text.Length - 1), "Currency")
                    txtFifthDiscount.Text = Format(Strings.Left(txtFifthDiscount.Text, txtFifthDiscount.Text.Length - 1), "Currency")
                Else
                    ' Unmarked numbers in amount mode: "4" becomes 4 and is written as currency.
                    txtFirstDiscount.Text = Format(Val(txtFirstDiscount.Text), "Currency")
                    txtSecondDiscount.Text = Format(Val(txtSecondDiscount.Text), "Currency")
                    txtThirdDiscount.Text = Format(Val(txtThirdDiscount.Text), "Currency")
                    txtFourthDiscount.Text = Format(Val(txtFourthDiscount.Text), "Currency")
                    txtFifthDiscount.Text = Format(Val(txtFifthDiscount.Text), "Currency")
                End If
            End If
        Else
            ' Percentage mode with "%" values: "10%" is cut to "10" and written back as "10.00%".
            If txtFirstDiscount.Text.EndsWith("%") Then
                txtFirstDiscount.Text = Format(Val(Mid(txtFirstDiscount.Text, 1, txtFirstDiscount.Text.Length - 1)), "0.00") & "%"
                txtSecondDiscount.Text = Format(Val(Mid(txtSecondDiscount.Text, 1, txtSecondDiscount.Text.Length - 1)), "0.00") & "%"
                txtThirdDiscount.Text = Format(Val(Mid(txtThirdDiscount.Text, 1, txtThirdDiscount.Text.Length - 1)), "0.00") & "%"
                txtFourthDiscount.Text = Format(Val(Mid(txtFourthDiscount.Text, 1, txtFourthDiscount.Text.Length - 1)), "0.00") & "%"
                txtFifthDiscount.Text = Format(Val(Mid(txtFifthDiscount.Text, 1, txtFifthDiscount.Text.Length - 1)), "0.00") & "%"
            Else
                ' Percentage mode while the boxes hold currency. The number after "£" gets a "%"
                ' but no "0.00" formatting, so "£5.00" gives Val("5.00") = 5 and the box shows
                ' "5%".
                If txtFirstDiscount.Text.StartsWith("£") Then
                    txtFirstDiscount.Text = Val(Mid(txtFirstDiscount.Text, 2)) & "%"
                    txtSecondDiscount.Text = Val(Mid(txtSecondDiscount.Text, 2)) & "%"
                    txtThirdDiscount.Text = Val(Mid(txtThirdDiscount.Text, 2)) & "%"
                    txtFourthDiscount.Text = Val(Mid(txtFourthDiscount.Text, 2)) & "%"
                    txtFifthDiscount.Text = Val(Mid(txtFifthDiscount.Text, 2)) & "%"
                Else
                    ' Unmarked numbers in percentage mode: "3" becomes "3.00%".
                    txtFirstDiscount.Text = Format(Val(txtFirstDiscount.Text), "0.00") & "%"
                    txtSecondDiscount.Text = Format(Val(txtSecondDiscount.Text), "0.00") & "%"
                    txtThirdDiscount.Text = Format(Val(txtThirdDiscount.Text), "0.00") & "%"
                    txtFourthDiscount.Text = Format(Val(txtFourthDiscount.Text), "0.00") & "%"
                    txtFifthDiscount.Text = Format(Val(txtFifthDiscount.Text), "0.00") & "%"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unticking resets the percentage to "0.00" before disabling the box, so a disabled box never
    ''' keeps an old value. Ticking only enables the box and leaves its text alone.
    ''' </summary>
    Private Sub chkEarlyFinishDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEarlyFinishDiscount.CheckedChanged
        If chkEarlyFinishDiscount.Checked Then
            txtEarlyFinishPercentage.Enabled = True
        Else
            txtEarlyFinishPercentage.Text = "0.00"
            txtEarlyFinishPercentage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' One handler for all seven group-charge radio buttons. CheckedChanged fires for the button
    ''' losing its check and for the one gaining it, so one switch runs this twice. The second pass
    ''' reads back the text the first pass wrote; this leaves it unchanged for percentages, and for
    ''' currency when the system currency symbol is "£". The tier panel is shown only for the
    ''' multi-value or multi-percentage option.
    ''' </summary>
    Private Sub rbECharge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbESingleHighestChargeGroup.CheckedChanged, rbEChargeForEachMembership.CheckedChanged, rbEFreeIfPayingForSchool.CheckedChanged, rbEFreeIfPayingForCentre.CheckedChanged, rbEFreeIfPayingForSchoolOrCentre.CheckedChanged, rbEMutiValue.CheckedChanged, rbEMutiPercentage.CheckedChanged
        If rbEMutiPercentage.Checked Or rbEMutiValue.Checked Then
            pnlGroupMultiMemberDiscount.Visible = True
        Else
            pnlGroupMultiMemberDiscount.Visible = False
        End If

        ' Converts all five group tier boxes to the newly chosen mode. Switching from percentage
        ' to value turns "10.00%" into 10, which is then written as currency.
        FormatGroupDiscount(txtGroup1Discount)
        FormatGroupDiscount(txtGroup2Discount)
        FormatGroupDiscount(txtGroup3Discount)
        FormatGroupDiscount(txtGroup4Discount)
        FormatGroupDiscount(txtGroup5Discount)
        Modified = True
    End Sub

    ''' <summary>
    ''' Same pattern for the subscription options. The panel appears for either multi option, and
    ''' the five subscription tier boxes are reformatted to match.
    ''' </summary>
    Private Sub rbSubCharge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSubChargeForEachSubscription.CheckedChanged, rbSubSingleHighestChargeGroup.CheckedChanged, rbSubMutiPercentage.CheckedChanged, rbSubMutiValue.CheckedChanged
        If rbSubMutiPercentage.Checked Or rbSubMutiValue.Checked Then
            pnlSubMultiMemberDiscount.Visible = True
        Else
            pnlSubMultiMemberDiscount.Visible = False
        End If

        FormatSubDiscount(txtSub1Discount)
        FormatSubDiscount(txtSub2Discount)
        FormatSubDiscount(txtSub3Discount)
        FormatSubDiscount(txtSub4Discount)
        FormatSubDiscount(txtSub5Discount)
        Modified = True
    End Sub

    ''' <summary>
    ''' Same pattern for the school options. The school tier panel is shown only for the
    ''' multi-percentage or multi-value choice.
    ''' </summary>
    Private Sub rbSCharge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSChargeEachLesson.CheckedChanged, rbSSingleHighestCharge.CheckedChanged, rbSMutiPercentage.CheckedChanged, rbSMutiValue.CheckedChanged
        If rbSMutiPercentage.Checked Or rbSMutiValue.Checked Then
            pnlSchoolMultiActivityDiscount.Visible = True
        Else
            pnlSchoolMultiActivityDiscount.Visible = False
        End If

        FormatSchoolDiscount(txtSchool1Discount)
        FormatSchoolDiscount(txtSchool2Discount)
        FormatSchoolDiscount(txtSchool3Discount)
        FormatSchoolDiscount(txtSchool4Discount)
        FormatSchoolDiscount(txtSchool5Discount)
        Modified = True
    End Sub

    ''' <summary>
    ''' Same pattern for the MC options, including the free-if-paying-for-school choice, which hides
    ''' the MC tier panel.
    ''' </summary>
    Private Sub rbMCCharge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMCChargeForEachLesson.CheckedChanged, rbMCSingleHighestCharge.CheckedChanged, rbMCMutiPercentage.CheckedChanged, rbMCMutiValue.CheckedChanged, rbMCFreeIfPayingForSchool.CheckedChanged
        If rbMCMutiPercentage.Checked Or rbMCMutiValue.Checked Then
            pnlMCMultiActivityDiscount.Visible = True
        Else
            pnlMCMultiActivityDiscount.Visible = False
        End If

        FormatMCDiscount(txtMC1Discount)
        FormatMCDiscount(txtMC2Discount)
        FormatMCDiscount(txtMC3Discount)
        FormatMCDiscount(txtMC4Discount)
        FormatMCDiscount(txtMC5Discount)
        Modified = True
    End Sub

    ''' <summary>
    ''' One handler serves all five group tier boxes; sender is cast to the editor type, so it must
    ''' only be wired to UltraTextEditor controls. Modified is set on every validation, even when
    ''' the text did not change.
    ''' </summary>
    Private Sub txtGroupDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGroup5Discount.Validated, txtGroup4Discount.Validated, txtGroup3Discount.Validated, txtGroup2Discount.Validated, txtGroup1Discount.Validated
        FormatGroupDiscount(DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor))
        Modified = True
    End Sub

    ''' <summary>
    ''' Subscription tier boxes: the box that was left is reformatted and Modified is set.
    ''' </summary>
    Private Sub txtSubDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSub5Discount.Validated, txtSub4Discount.Validated, txtSub3Discount.Validated, txtSub2Discount.Validated, txtSub1Discount.Validated
        FormatSubDiscount(DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor))
        Modified = True
    End Sub

    ''' <summary>
    ''' School tier boxes, handled the same way through FormatSchoolDiscount.
    ''' </summary>
    Private Sub txtSchoolDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSchool5Discount.Validated, txtSchool4Discount.Validated, txtSchool3Discount.Validated, txtSchool2Discount.Validated, txtSchool1Discount.Validated
        FormatSchoolDiscount(DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor))
        Modified = True
    End Sub

    ''' <summary>
    ''' MC tier boxes, handled the same way through FormatMCDiscount.
    ''' </summary>
    Private Sub txtMCDiscount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMC5Discount.Validated, txtMC4Discount.Validated, txtMC3Discount.Validated, txtMC2Discount.Validated, txtMC1Discount.Validated
        FormatMCDiscount(DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor))
        Modified = True
    End Sub

    ''' <summary>
    ''' Turns a displayed discount back into a number. A "%" suffix is checked first, then a "£"
    ''' prefix, and anything else goes straight to Val. For example "15%" gives 15, "£12.50" gives
    ''' 12.5, and "" gives 0. Text with both markers, such as "£5%", loses only the "%", and Val
    ''' then stops at "£" and returns 0.
    ''' </summary>
    Private Function GetNumericValue(ByVal Value As String) As Double
        If Value.EndsWith("%") Then
            Return Val(Mid(Value, 1, Len(Value) - 1))
        ElseIf Value.StartsWith("£") Then
            Return Val(Mid(Value, 2))
        Else
            Return Val(Value)
        End If
    End Function

    ''' <summary>
    ''' The percentage format is used only while the multi-percentage option is checked. Every other
    ''' subscription option, including those that hide the tier panel, formats as currency.
    ''' </summary>
    Private Sub FormatSubDiscount(ByVal ctl As Infragistics.Win.UltraWinEditors.UltraTextEditor)
        If rbSubMutiPercentage.Checked Then
            ctl.Text = Format(GetNumericValue(ctl.Text), "0.00") & "%"
        Else
            ctl.Text = Format(GetNumericValue(ctl.Text), "Currency")
        End If
    End Sub

    ''' <summary>
    ''' Group tiers: percentage only while the multi-percentage option is checked, otherwise
    ''' currency.
    ''' </summary>
    Private Sub FormatGroupDiscount(ByVal ctl As Infragistics.Win.UltraWinEditors.UltraTextEditor)
        If rbEMutiPercentage.Checked Then
            ctl.Text = Format(GetNumericValue(ctl.Text), "0.00") & "%"
        Else
            ctl.Text = Format(GetNumericValue(ctl.Text), "Currency")
        End If
    End Sub

    ''' <summary>
    ''' School tiers: percentage only while the multi-percentage option is checked, otherwise
    ''' currency.
    ''' </summary>
    Private Sub FormatSchoolDiscount(ByVal ctl As Infragistics.Win.UltraWinEditors.UltraTextEditor)
        If rbSMutiPercentage.Checked Then
            ctl.Text = Format(GetNumericValue(ctl.Text), "0.00") & "%"
        Else
            ctl.Text = Format(GetNumericValue(ctl.Text), "Currency")
        End If
    End Sub

    ''' <summary>
    ''' MC tiers: percentage only while the multi-percentage option is checked, otherwise currency.
    ''' </summary>
    Private Sub FormatMCDiscount(ByVal ctl As Infragistics.Win.UltraWinEditors.UltraTextEditor)
        If rbMCMutiPercentage.Checked Then
            ctl.Text = Format(GetNumericValue(ctl.Text), "0.00") & "%"
        Else
            ctl.Text = Format(GetNumericValue(ctl.Text), "Currency")
        End If
    End Sub

    ''' <summary>
    ''' Shows the first N letter labels and day-count spinners and hides the rest; a value of 2
    ''' shows letters 1 and 2 and hides 3 and 4. A value outside 0 to 4 matches no case and leaves
    ''' visibility as it was.
    ''' </summary>
    Private Sub nudNoOfLetters_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudNoOfLetters.ValueChanged
        Select Case nudNoOfLetters.Value
            Case 0
                lblLetter1.Visible = False
                lblLetter2.Visible = False
                lblLetter3.Visible = False
                lblLetter4.Visible = False
                nudDaysBeforeLetter1.Visible = False
                nudDaysBeforeLetter2.Visible = False
                nudDaysBeforeLetter3.Visible = False
                nudDaysBeforeLetter4.Visible = False
            Case 1
                lblLetter1.Visible = True
                lblLetter2.Visible = False
                lblLetter3.Visible = False
                lblLetter4.Visible = False
                nudDaysBeforeLetter1.Visible = True
                nudDaysBeforeLetter2.Visible = False
                nudDaysBeforeLetter3.Visible = False
                nudDaysBeforeLetter4.Visible = False
            Case 2
                lblLetter1.Visible = True
                lblLetter2.Visible = True
                lblLetter3.Visible = False
                lblLetter4.Visible = False
                nudDaysBeforeLetter1.Visible = True
                nudDaysBeforeLetter2.Visible = True
                nudDaysBeforeLetter3.Visible = False
                nudDaysBeforeLetter4.Visible = False
            Case 3
                lblLetter1.Visible = True
                lblLetter2.Visible = True
                lblLetter3.Visible = True
                lblLetter4.Visible = False
                nudDaysBeforeLetter1.Visible = True
                nudDaysBeforeLetter2.Visible = True
                nudDaysBeforeLetter3.Visible = True
                nudDaysBeforeLetter4.Visible = False
            Case 4
                lblLetter1.Visible = True
                lblLetter2.Visible = True
                lblLetter3.Visible = True
                lblLetter4.Visible = True
                nudDaysBeforeLetter1.Visible = True
                nudDaysBeforeLetter2.Visible = True
                nudDaysBeforeLetter3.Visible = True
                nudDaysBeforeLetter4.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Same reveal logic for the school letter controls, driven by the school letter-count spinner.
    ''' </summary>
    Private Sub nudSchoolNoOfLetters_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSchoolNoOfLetters.ValueChanged
        Select Case nudSchoolNoOfLetters.Value
            Case 0
                lblSchoolLetter1.Visible = False
                lblSchoolLetter2.Visible = False
                lblSchoolLetter3.Visible = False
                lblSchoolLetter4.Visible = False
                nudSchoolDaysBeforeLetter1.Visible = False
                nudSchoolDaysBeforeLetter2.Visible = False
                nudSchoolDaysBeforeLetter3.Visible = False
                nudSchoolDaysBeforeLetter4.Visible = False
            Case 1
                lblSchoolLetter1.Visible = True
                lblSchoolLetter2.Visible = False
                lblSchoolLetter3.Visible = False
                lblSchoolLetter4.Visible = False
                nudSchoolDaysBeforeLetter1.Visible = True
                nudSchoolDaysBeforeLetter2.Visible = False
                nudSchoolDaysBeforeLetter3.Visible = False
                nudSchoolDaysBeforeLetter4.Visible = False
            Case 2
                lblSchoolLetter1.Visible = True
                lblSchoolLetter2.Visible = True
                lblSchoolLetter3.Visible = False
                lblSchoolLetter4.Visible = False
                nudSchoolDaysBeforeLetter1.Visible = True
                nudSchoolDaysBeforeLetter2.Visible = True
                nudSchoolDaysBeforeLetter3.Visible = False
                nudSchoolDaysBeforeLetter4.Visible = False
            Case 3
                lblSchoolLetter1.Visible = True
                lblSchoolLetter2.Visible = True
                lblSchoolLetter3.Visible = True
                lblSchoolLetter4.Visible = False
                nudSchoolDaysBeforeLetter1.Visible = True
                nudSchoolDaysBeforeLetter2.Visible = True
                nudSchoolDaysBeforeLetter3.Visible = True
                nudSchoolDaysBeforeLetter4.Visible = False
            Case 4
                lblSchoolLetter1.Visible = True
                lblSchoolLetter2.Visible = True
                lblSchoolLetter3.Visible = True
                lblSchoolLetter4.Visible = True
                nudSchoolDaysBeforeLetter1.Visible = True
                nudSchoolDaysBeforeLetter2.Visible = True
                nudSchoolDaysBeforeLetter3.Visible = True
                nudSchoolDaysBeforeLetter4.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Ticking or unticking only enables or disables the term percentage box. Unlike the
    ''' early-finish handler, the entered text is kept and Modified is not set here.
    ''' </summary>
    Private Sub chkLateStartDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLateStartDiscount.CheckedChanged
        If chkLateStartDiscount.Checked Then
            txtTermPercentage.Enabled = True
        Else
            txtTermPercentage.Enabled = False
        End If
    End Sub

#End Region

End Class
