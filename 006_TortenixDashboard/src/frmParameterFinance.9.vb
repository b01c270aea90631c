' Shows or hides dependent finance parameter controls as their controlling check boxes change. The
' teacher and school debt-list boxes share one rule for the letter controls, the bank and manual
' debtor-account boxes each toggle their own fields, and the highest-charge box defers to
' SetChargeOptionEnabledByHighestOverallCharge.
Partial Public Class frmParameterFinance
    Inherits frmSingleBase

    Private Sub ckbSendListDebtsTeachers_CheckedChanged(sender As Object, e As EventArgs)
        ' The letter number and full-remission options stay visible while either debt list is
        ' sent; both handlers test both boxes, so unticking one leaves them shown if the other is
        ' still ticked.
        If Not ckbSendListDebtsTeachers.Checked And Not ckbSendListDebtsSchools.Checked Then
            lblTeacherSchoolLetter.Visible = False
            nudTeacherSchoolLetterNo.Visible = False
            chkIncludeFullRemissionPupilsInLetters.Visible = False
        Else
            lblTeacherSchoolLetter.Visible = True
            nudTeacherSchoolLetterNo.Visible = True
            chkIncludeFullRemissionPupilsInLetters.Visible = True
        End If
    End Sub


    Private Sub ckbSendListDebtsSchools_CheckedChanged(sender As Object, e As EventArgs)
        ' Mirrors the teacher handler so the result is the same whichever box changed.
        If Not ckbSendListDebtsSchools.Checked And Not ckbSendListDebtsTeachers.Checked Then
            lblTeacherSchoolLetter.Visible = False
            nudTeacherSchoolLetterNo.Visible = False
            chkIncludeFullRemissionPupilsInLetters.Visible = False
        Else
            lblTeacherSchoolLetter.Visible = True
            nudTeacherSchoolLetterNo.Visible = True
            chkIncludeFullRemissionPupilsInLetters.Visible = True
        End If
    End Sub

    Private Sub chkDefaultBank_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefaultBank.CheckedChanged
        cbxBank.Visible = chkDefaultBank.Checked
    End Sub

    Private Sub chkManualDebtorAccountNo_CheckedChanged(sender As Object, e As EventArgs) Handles chkManualDebtorAccountNo.CheckedChanged
        If chkManualDebtorAccountNo.Checked Then
            lblDebtorAccountNo.Visible = True
            txtDebtorAccountNo.Visible = True
        Else
            lblDebtorAccountNo.Visible = False
            txtDebtorAccountNo.Visible = False
        End If
    End Sub

    Private Sub chkOverallHighestCharge_CheckedChanges(sender As Object, e As EventArgs) Handles chkOverallHighestCharge.CheckedChanged
        Call Me.SetChargeOptionEnabledByHighestOverallCharge()
    End Sub

End Class
