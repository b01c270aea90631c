' Event handlers for the database setup wizard form: they show or hide the fee and term controls
' as options change, reset a non-numeric fee to zero, rebuild the school term periods, and pick or
' clear the header and footer logos. ResetTerms is the shared step. The number of terms box, the
' academic year start combo, the school terms radio button and the school terms check box all lead
' to it. It replaces m_tblProvisionType and rebinds dgProvisionPeriods, and it does nothing until
' a start month is chosen.
Imports Tortenix.DataObject.Models
Imports Tortenix.Core

Partial Public Class frmDatabaseSetupWizard
    Inherits Tortenix.CoreV4.frmBase

#Region "Data Storage"

#End Region

    ''' <summary>
    ''' The fee panel's visibility follows the tick state directly.
    ''' </summary>
    Private Sub chkChargePupils_CheckedChanged(sender As Object, e As EventArgs) Handles chkChargePupils.CheckedChanged
        If chkChargePupils.Checked Then
            ubChargePupils.Visible = True
        Else
            ubChargePupils.Visible = False
        End If
    End Sub

    Private Sub chkChargeSchools_CheckedChanged(sender As Object, e As EventArgs) Handles chkChargeSchools.CheckedChanged
        If chkChargeSchools.Checked Then
            ubChargeSchool.Visible = True
        Else
            ubChargeSchool.Visible = False
        End If
    End Sub

    Private Sub txtPupilFee_ValueChanged(sender As Object, e As EventArgs) Handles txtPupilFee.ValueChanged
        ' A non-numeric entry is reset to "0", which passes IsNumeric, so if the reset raises this
        ' event again no second message appears.
        If IsNumeric(txtPupilFee.Text) = False Then
            MessageBox.Show("Please enter just a value", "Validate Charge")
            txtPupilFee.Text = "0"
        End If
    End Sub

    Private Sub txtSchoolFee_ValueChanged(sender As Object, e As EventArgs) Handles txtSchoolFee.ValueChanged
        If IsNumeric(txtSchoolFee.Text) = False Then
            MessageBox.Show("Please enter just a value", "Validate Charge")
            txtSchoolFee.Text = "0"
        End If
    End Sub

    Private Sub txtNumberOfTerms_ValueChanged(sender As Object, e As EventArgs) Handles txtNumberOfTerms.ValueChanged
        ResetTerms()
    End Sub
    ''' <summary>
    ''' Builds a fresh provision type, fills its periods for the current provision year and
    ''' sometimes the next, then binds them to the grid. The provision year is last year while the
    ''' current month is before the start month. With start month 9, the current month 3 gives last
    ''' year and month 10 gives this year.
    ''' </summary>
    Private Sub ResetTerms()
        'Quick calc for first provision year before we set it up
        Dim intProvisionYear As Integer = Now.Year
        If cboAcademicYearStart.Value IsNot Nothing Then
            If Now.Month < cboAcademicYearStart.Value Then
                intProvisionYear = Now.Year - 1
            Else
                intProvisionYear = Now.Year
            End If

            'Updating so that we generate the new tables.
            Dim tblProvisionType As New tblProvisionType
            tblProvisionType.ProvisionTypeDsc = "Academic Terms"
            Using cProvisionType_Controller As New ProvisionType(Tortenix.CoreV4.Common.ConnectionKey)
                'Auto Generate with number of terms if we changed it.

                cProvisionType_Controller.GetNewProvisionPeriods(CShort(intProvisionYear), CByte(cboAcademicYearStart.Value), True, CStr(txtNumberOfTerms.Value), tblProvisionType)
                'Generate the following year as well
                If Now.Date > DateAdd(DateInterval.Month, 9, DateSerial(intProvisionYear, CInt(cboAcademicYearStart.Value), 1)) Then
                    ' The next year is added once today is more than nine months past the first of
                    ' the start month in the provision year, e.g. start month 9 in year Y gives a
                    ' cutoff of the first of June in Y+1. Both calls receive the same
                    ' tblProvisionType.
                    cProvisionType_Controller.GetNewProvisionPeriods(CShort(intProvisionYear + 1), CByte(cboAcademicYearStart.Value), True, CStr(txtNumberOfTerms.Value), tblProvisionType)
                End If
            End Using

            m_tblProvisionType = tblProvisionType

            ' RefreshSort(False) reapplies band 0's sorted columns to the newly bound rows.
            dgProvisionPeriods.DataSource = m_tblProvisionType.tblProvisionPeriods
            dgProvisionPeriods.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
        End If
    End Sub
    Private Sub cboAcademicYearStart_ValueChanged(sender As Object, e As EventArgs) Handles cboAcademicYearStart.ValueChanged

        ' IsItemInList skips typed text that matches no list entry, so ResetTerms' CByte
        ' conversion sees only a listed value.
        If cboAcademicYearStart.IsItemInList Then
            ' The second tab offers school terms as a radio button, and the other tab offers them
            ' as a check box. Terms are regenerated only when that choice is on.
            If tcProvisionType.Tabs(1).Selected Then
                If rdoSchoolTerms.Checked Then
                    ResetTerms()
                End If
            Else
                If chkSchoolTerms.Checked Then
                    ResetTerms()
                End If
            End If
        End If
    End Sub

    Private Sub optPupilCharge_ValueChanged(sender As Object, e As EventArgs) Handles optPupilCharge.ValueChanged
        ' Moves the fee label and box beside the chosen option. Any other value leaves them where
        ' they are.
        Select Case optPupilCharge.Value
            Case = "H"
                lblPupilFee.Top = 31
                txtPupilFee.Top = 29
            Case = "S"
                lblPupilFee.Top = 57
                txtPupilFee.Top = 55
            Case = "P"
                lblPupilFee.Top = 85
                txtPupilFee.Top = 83
        End Select
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so a switch raises it twice. ResetTerms runs when
    ''' rdoSchoolTerms is the checked one.
    ''' </summary>
    Private Sub rdoOngoing_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSchoolTerms.CheckedChanged, rdoOngoing.CheckedChanged
        If rdoSchoolTerms.Checked Then
            lblNumberOfTerms.Visible = True
            txtNumberOfTerms.Visible = True
            dgProvisionPeriods.Visible = True
            ResetTerms()
        Else
            lblNumberOfTerms.Visible = False
            txtNumberOfTerms.Visible = False
            dgProvisionPeriods.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' On the first provision type tab the check box stands for the school terms choice, as the
    ''' radio button does on the second: ticked, the terms are shown and generated.
    ''' </summary>
    Private Sub chkSchoolTerms_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchoolTerms.CheckedChanged
        If chkSchoolTerms.Checked Then
            lblNumberOfTerms.Visible = True
            txtNumberOfTerms.Visible = True
            dgProvisionPeriods.Visible = True
            ResetTerms()
        Else
            ' Unticking only hides the controls, and m_tblProvisionType keeps its last generated
            ' periods.
            lblNumberOfTerms.Visible = False
            txtNumberOfTerms.Visible = False
            dgProvisionPeriods.Visible = False
        End If
    End Sub

    Private Sub btnHeaderLogo_Click(sender As Object, e As EventArgs) Handles btnHeaderLogo.Click
        Using dg As New frmGetImage(False)
            Dim result As DialogResult = dg.Display("Header Logo", pbxHeaderLogo.Image)
            ' Only OK replaces the image. Exit Sub inside Using still disposes the dialog.
            If result <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxHeaderLogo.Image = dg.GetImage()
        End Using
    End Sub

    Private Sub btnDeleteHeaderLogo_Click(sender As Object, e As EventArgs) Handles btnDeleteHeaderLogo.Click
        ' The picture box is cleared without disposing its previous image.
        pbxHeaderLogo.Image = Nothing
    End Sub

    Private Sub btnFooterLogo_Click(sender As Object, e As EventArgs) Handles btnFooterLogo.Click
        Using dg As New frmGetImage(False)
            Dim result As DialogResult = dg.Display("Footer Logo", pbxFooterLogo.Image)
            If result <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxFooterLogo.Image = dg.GetImage()
        End Using
    End Sub

    Private Sub btnDeleteFooterLogo_Click(sender As Object, e As EventArgs) Handles btnDeleteFooterLogo.Click
        pbxFooterLogo.Image = Nothing
    End Sub
End Class
