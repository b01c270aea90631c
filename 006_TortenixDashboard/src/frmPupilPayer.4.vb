' Writes the payer record card's controls back into its debtor record and remission list, and
' manages the card's visibility, contact boxes and field validation. UpdateData is the save path.
' The contact type decides whether individual and guarantor details are copied or the guarantor
' details are cleared. Address, phone, direct debit, debt allowance, remission, status and account
' number values are then copied on every save. Tick box handlers show or hide their inputs, and
' validating handlers keep focus on bad input. The debt allowance button runs UpdateData and then
' UpdateOK before opening the letter form when the card has unsaved changes.
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinTabbedMdi
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinRichTextEditor
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Core
Imports Tortenix.Insight
Imports Tortenix.Manager
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmPupilPayer
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Copies the card's controls into tblDebtor and m_tblDebtorRemissionList.
    ''' btnDebtorAllowance_Click calls it before UpdateOK, so a field that is not copied here will
    ''' not be saved before a letter is printed.
    ''' </summary>
    Public Overrides Sub UpdateData()

        ' "I" selects an individual payer. Any other option value takes the organisation branch.
        If optContactType.Value = "I" Then
            tblDebtor.tblContactByDebtor.Individual = True
            ' Individuals get Classification 3 and all other payers get 4. Both values are written
            ' on every save, so switching the contact type re-classifies the debtor.
            tblDebtor.Classification = 3

            tblDebtor.tblContactByDebtor.Title = txtContactName.Title
            tblDebtor.tblContactByDebtor.FirstName = txtContactName.FirstName
            tblDebtor.tblContactByDebtor.MiddleName = txtContactName.MiddleName
            tblDebtor.tblContactByDebtor.LastName = txtContactName.LastName

            ' Guarantor name, address, date and status are copied only in the individual branch.
            ' The organisation branch blanks them.
            tblDebtor.GATitle = txtGAName.Title
            tblDebtor.GAFirstName = txtGAName.FirstName
            tblDebtor.GALastName = txtGAName.LastName

            tblDebtor.GAAddressLine1 = txtGAAddres.AddressLine1
            tblDebtor.GAAddressLine2 = txtGAAddres.AddressLine2
            tblDebtor.GATown = txtGAAddres.Town
            tblDebtor.GAPostcode = txtGAAddres.PostCode

            tblDebtor.GAApplicationDate = dtpGAAppDate.Value
            tblDebtor.GAStatus = optGA1Status.Value
        Else
            tblDebtor.Classification = 4

            tblDebtor.tblContactByDebtor.Individual = False
            ' An organisation keeps a single contact name instead of the split title, first,
            ' middle and last name fields.
            tblDebtor.tblContactByDebtor.ContactName = txtOrgContactName.Text

            'clear out gaurantor data as tab is no longer visible
            tblDebtor.GATitle = ""
            tblDebtor.GAFirstName = ""
            tblDebtor.GALastName = ""

            tblDebtor.GAAddressLine1 = ""
            tblDebtor.GAAddressLine2 = ""
            tblDebtor.GATown = ""
            tblDebtor.GAPostcode = ""

            ' With the date set to Nothing and the status set to "N", no guarantor details survive
            ' a switch from individual to organisation.
            tblDebtor.GAApplicationDate = Nothing
            tblDebtor.GAStatus = "N"
        End If

        ' Address, phone, email and notes go onto the same contact record whichever contact type
        ' is chosen.
        tblDebtor.tblContactByDebtor.AddressLine1 = txtAddress.AddressLine1
        tblDebtor.tblContactByDebtor.AddressLine2 = txtAddress.AddressLine2
        tblDebtor.tblContactByDebtor.Town = txtAddress.Town
        tblDebtor.tblContactByDebtor.County = txtAddress.County
        tblDebtor.tblContactByDebtor.Country = txtAddress.Country
        tblDebtor.tblContactByDebtor.PostCode = txtAddress.PostCode

        tblDebtor.tblContactByDebtor.FaxNo = txtFaxNo.Text
        tblDebtor.tblContactByDebtor.LandLine1 = txtHomeTelNo.Text
        tblDebtor.tblContactByDebtor.LandLine2 = txtBusinessNo.Text
        tblDebtor.tblContactByDebtor.Mobile1 = txtMobTelNo.Text
        tblDebtor.tblContactByDebtor.Email = txtEmail.Text
        ' RTFText is used rather than plain text so the notes keep their formatting.
        tblDebtor.tblContactByDebtor.Notes = txtNotes.RTFText

        tblDebtor.DDEnabled = chkDDEnabled.Checked

        ' Direct debit details are copied only while the box is ticked. Unticking it changes only
        ' DDEnabled and leaves the earlier stored values on tblDebtor.
        If tblDebtor.DDEnabled Then
            tblDebtor.DDAccountName = txtDDAccountName.Text
            tblDebtor.DDAccountNo = txtDDAccountNo.Text
            tblDebtor.DDAmount = curDDAmount.Value
            ' Dashes are removed from the sort code before it is stored, so "12-34-56" is saved as
            ' "123456".
            tblDebtor.DDSortCode = Replace(meDDSortCode.Text, "-", "")
            tblDebtor.DDRef = txtDDRef.Text
            tblDebtor.DDStartDate = dtpStartDate.Value
        End If

        'save data from Debt Alowance box
        If chkDebtAllowance.Checked Then
            tblDebtor.DebtAllowance = True
            tblDebtor.DebtAllowanceDate = dtpDebtAllowance.Value
            'save notes
            tblDebtor.DebtAllowanceNotes = txtDebtAllowanceNotes.Text
        Else
            tblDebtor.DebtAllowance = False
            ' With the allowance unticked, the date becomes Nothing, so no stale date remains.
            tblDebtor.DebtAllowanceDate = Nothing
            'clear notes
            tblDebtor.DebtAllowanceNotes = ""
        End If

        ' Rows already in the list are refreshed from their tick box or marked deleted. A deleted
        ' row stays in the list, so the Exists checks below still find it and do not add that type
        ' back in the same save. Types other than S, C, U, R and G are left untouched.
        For Each remission As tblDebtorRemission In m_tblDebtorRemissionList
            Select Case remission.RemissionType
                Case "S"   'School
                    If chkSchool.Checked Then
                        remission.Remission = cbxSchool.Value
                        remission.RemissionDate = dtpSchool.Value
                    Else
                        remission.MarkAsDeleted
                    End If
                Case "C"   'Centre
                    If chkCentre.Checked Then
                        remission.Remission = cbxCentre.Value
                        remission.RemissionDate = dtpCentre.Value
                    Else
                        remission.MarkAsDeleted
                    End If
                Case "U"   'Subscription
                    If chkSubscription.Checked Then
                        remission.Remission = cbxSubscription.Value
                        remission.RemissionDate = dtpSubscription.Value
                    Else
                        remission.MarkAsDeleted
                    End If
                Case "R"   'Resource Hire
                    If chkResourceHire.Checked Then
                        remission.Remission = cbxResourceHire.Value
                        remission.RemissionDate = dtpResourceHire.Value
                    Else
                        remission.MarkAsDeleted
                    End If
                Case "G"   'Group
                    If chkGroup.Checked Then
                        remission.Remission = cbxGroup.Value
                        remission.RemissionDate = dtpGroup.Value
                    Else
                        remission.MarkAsDeleted
                    End If
                Case Else
                    'do nothing
            End Select
        Next

        'remission did not originally exist, but it now should so add new entry
        If m_tblDebtorRemissionList.Exists(Function(o As tblDebtorRemission) o.RemissionType = "S") = False And chkSchool.Checked Then
            ' A new row gets a fresh Guid and the debtor's key, so it is linked to this payer
            ' before the list is saved. Each of the five types follows this same add block.
            Dim NewDebtorRemission As New tblDebtorRemission
            NewDebtorRemission.DebtorRemissionID = Guid.NewGuid()
            NewDebtorRemission.Debtor = tblDebtor.Debtor
            NewDebtorRemission.RemissionType = "S"
            NewDebtorRemission.Remission = cbxSchool.Value
            NewDebtorRemission.RemissionDate = dtpSchool.Value
            m_tblDebtorRemissionList.Add(NewDebtorRemission)
        End If

        ' This is the same check as for "S". A row is added only when no Centre row exists at all,
        ' including a deleted one, and the box is ticked.
        If m_tblDebtorRemissionList.Exists(Function(o As tblDebtorRemission) o.RemissionType = "C") = False And chkCentre.Checked Then
            Dim NewDebtorRemission As New tblDebtorRemission
            NewDebtorRemission.DebtorRemissionID = Guid.NewGuid()
            NewDebtorRemission.Debtor = tblDebtor.Debtor
            NewDebtorRemission.RemissionType = "C"
            NewDebtorRemission.Remission = cbxCentre.Value
            NewDebtorRemission.RemissionDate = dtpCentre.Value
            m_tblDebtorRemissionList.Add(NewDebtorRemission)
        End If

        If m_tblDebtorRemissionList.Exists(Function(o As tblDebtorRemission) o.RemissionType = "U") = False And chkSubscription.Checked Then
            Dim NewDebtorRemission As New tblDebtorRemission
            NewDebtorRemission.DebtorRemissionID = Guid.NewGuid()
            NewDebtorRemission.Debtor = tblDebtor.Debtor
            NewDebtorRemission.RemissionType = "U"
            NewDebtorRemission.Remission = cbxSubscription.Value
            NewDebtorRemission.RemissionDate = dtpSubscription.Value
            m_tblDebtorRemissionList.Add(NewDebtorRemission)
        End If

        If m_tblDebtorRemissionList.Exists(Function(o As tblDebtorRemission) o.RemissionType = "R") = False And chkResourceHire.Checked Then
            Dim NewDebtorRemission As New tblDebtorRemission
            NewDebtorRemission.DebtorRemissionID = Guid.NewGuid()
            NewDebtorRemission.Debtor = tblDebtor.Debtor
            NewDebtorRemission.RemissionType = "R"
            NewDebtorRemission.Remission = cbxResourceHire.Value
            NewDebtorRemission.RemissionDate = dtpResourceHire.Value
            m_tblDebtorRemissionList.Add(NewDebtorRemission)
        End If

        If m_tblDebtorRemissionList.Exists(Function(o As tblDebtorRemission) o.RemissionType = "G") = False And chkGroup.Checked Then
            Dim NewDebtorRemission As New tblDebtorRemission
            NewDebtorRemission.DebtorRemissionID = Guid.NewGuid()
            NewDebtorRemission.Debtor = tblDebtor.Debtor
            NewDebtorRemission.RemissionType = "G"
            NewDebtorRemission.Remission = cbxGroup.Value
            NewDebtorRemission.RemissionDate = dtpGroup.Value
            m_tblDebtorRemissionList.Add(NewDebtorRemission)
        End If

        ' The account status is written after the remissions and does not depend on the contact
        ' type.
        tblDebtor.DebtorStatus = optAccountStatus.Value

        ' The account number is taken from the text box only when the finance parameters allow
        ' manual account numbers. Otherwise AccountNo is not set here.
        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).ManualDebtorAccountNo Then
            tblDebtor.AccountNo = Me.txtDebtorAccountNo.Text

            'for specific customers, if the address has changed and the account no contains a /, keep only the part before the /
            If (Common.CurrentCustomer.CustomerNo = 2310 Or Common.CurrentCustomer.CustomerNo = 2304) AndAlso AddressChanged AndAlso tblDebtor.AccountNo.Contains("/") Then
                ' For example, " AB12 / 3" splits into " AB12 " and " 3", and " AB12 " is trimmed
                ' to "AB12". "/3" gives an empty first part, so it becomes "none". Only the text
                ' before the first "/" is kept.
                Dim AccountNoArray As String() = tblDebtor.AccountNo.Split("/"c)
                'If first character is a / then set account no to "none"
                If String.IsNullOrEmpty(AccountNoArray(0).Trim) Then
                    tblDebtor.AccountNo = "none"
                Else  'otherwise keep the part before the /
                    tblDebtor.AccountNo = AccountNoArray(0).Trim
                End If
            End If
        End If

        tblDebtor.UseReminderLetter = chkUseRemLet.Checked
        ' The ledger control is only asked to update once it has been loaded, which avoids
        ' touching a control that holds no data.
        If LedgerLoaded Then TortenixLedger1.Update()
    End Sub

    ''' <summary>
    ''' Sets the three linked contact boxes. Button 0 shows an edit image when a contact is linked
    ''' and a make-up image when none is. Button 1 is enabled when a contact is linked, unless an
    ''' existing payer is in view mode, and disabled when none is.
    ''' </summary>
    Private Sub DisplayContactNameAndButton()
        ' In view mode on an existing payer, both buttons on all three boxes are disabled. The
        ' blocks below change only button 0's image and button 1's enabled state, so button 0
        ' stays disabled in that mode.
        If CurDisplayType = formDisplayType.View And Exists Then
            txtPrimaryContact.ButtonsRight(0).Enabled = False
            txtPrimaryContact.ButtonsRight(1).Enabled = False
            txtSecondaryContact.ButtonsRight(0).Enabled = False
            txtSecondaryContact.ButtonsRight(1).Enabled = False
            txtThirdContact.ButtonsRight(0).Enabled = False
            txtThirdContact.ButtonsRight(1).Enabled = False
        End If

        If tblDebtor.PrimaryContactID.HasValue Then
            ' The display name is title, first name and last name joined by single spaces. An
            ' empty title therefore leaves a leading space, and the middle name is not shown.
            txtPrimaryContact.Text = tblDebtor.tblContactByPrimaryContactID.Title & " " & tblDebtor.tblContactByPrimaryContactID.FirstName & " " & tblDebtor.tblContactByPrimaryContactID.LastName
            txtPrimaryContact.ButtonsRight(0).Appearance.Image = My.Resources.Edit16
            txtPrimaryContact.ButtonsRight(1).Enabled = Not (CurDisplayType = formDisplayType.View And Exists)
        Else
            txtPrimaryContact.Text = ""
            txtPrimaryContact.ButtonsRight(0).Appearance.Image = My.Resources.MakeUp16
            ' With no linked contact, button 1 is disabled in every display mode. Only button 0,
            ' showing the make-up image, stays available outside view mode.
            txtPrimaryContact.ButtonsRight(1).Enabled = False
        End If

        If tblDebtor.SecondaryContactID.HasValue Then
            txtSecondaryContact.Text = tblDebtor.tblContactBySecondaryContactID.Title & " " & tblDebtor.tblContactBySecondaryContactID.FirstName & " " & tblDebtor.tblContactBySecondaryContactID.LastName
            txtSecondaryContact.ButtonsRight(0).Appearance.Image = My.Resources.Edit16
            txtSecondaryContact.ButtonsRight(1).Enabled = Not (CurDisplayType = formDisplayType.View And Exists)
        Else
            txtSecondaryContact.Text = ""
            txtSecondaryContact.ButtonsRight(0).Appearance.Image = My.Resources.MakeUp16
            txtSecondaryContact.ButtonsRight(1).Enabled = False
        End If

        If tblDebtor.ThirdContactID.HasValue Then
            txtThirdContact.Text = tblDebtor.tblContactByThirdContactID.Title & " " & tblDebtor.tblContactByThirdContactID.FirstName & " " & tblDebtor.tblContactByThirdContactID.LastName
            txtThirdContact.ButtonsRight(0).Appearance.Image = My.Resources.Edit16
            txtThirdContact.ButtonsRight(1).Enabled = Not (CurDisplayType = formDisplayType.View And Exists)
        Else
            txtThirdContact.Text = ""
            txtThirdContact.ButtonsRight(0).Appearance.Image = My.Resources.MakeUp16
            txtThirdContact.ButtonsRight(1).Enabled = False
        End If
    End Sub

    Private Sub frmPupilPayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A non-empty parameter text replaces the label with that text plus a colon, so "Guardian"
        ' becomes "Guardian:". An empty text keeps the label's existing caption.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).OrganisationPrimaryContactText <> "" Then lblPrimaryContact.Text = ParameterEducation.tblParameterEducation(Common.ConnectionKey).OrganisationPrimaryContactText & ":"
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).OrganisationSecondaryContactText <> "" Then lblSecondaryContact.Text = ParameterEducation.tblParameterEducation(Common.ConnectionKey).OrganisationSecondaryContactText & ":"
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).OrganisationThirdContactText <> "" Then lblThirdContact.Text = ParameterEducation.tblParameterEducation(Common.ConnectionKey).OrganisationThirdContactText & ":"

        'modified = true if form was opened after a convert from contact, false otherwise
        Call InitialiseFunction()
        ' Modified is set after InitialiseFunction, so change flags raised while the controls are
        ' being filled are overwritten. Only a card opened from a contact conversion starts out
        ' modified.
        Modified = ConvertFromContact
    End Sub

    Private Sub TortenixUserAccess_Modified() Handles TortenixUserAccess1.UserAccessModified
        ' Any change in the user access control counts as an unsaved change to the payer.
        Modified = True
    End Sub

    Private Sub chkSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSchool.CheckedChanged
        ' Hiding the inputs does not clear their values. UpdateData decides from the tick box, not
        ' from visibility, whether a remission row is kept or marked deleted.
        If chkSchool.Checked = False Then
            cbxSchool.Visible = False
            dtpSchool.Visible = False
        Else
            cbxSchool.Visible = True
            dtpSchool.Visible = True
        End If
    End Sub

    Private Sub chkCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCentre.CheckedChanged
        If chkCentre.Checked = False Then
            cbxCentre.Visible = False
            dtpCentre.Visible = False
        Else
            cbxCentre.Visible = True
            dtpCentre.Visible = True
        End If
    End Sub

    Private Sub chkGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged
        If chkGroup.Checked = False Then
            cbxGroup.Visible = False
            dtpGroup.Visible = False
        Else
            cbxGroup.Visible = True
            dtpGroup.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' This handler is wired to chkResourceHire and shows or hides the resource hire value and date
    ''' inputs.
    ''' </summary>
    Private Sub chkInstrumentHire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResourceHire.CheckedChanged
        If chkResourceHire.Checked = False Then
            cbxResourceHire.Visible = False
            dtpResourceHire.Visible = False
        Else
            cbxResourceHire.Visible = True
            dtpResourceHire.Visible = True
        End If

    End Sub

    Private Sub chkSubscription_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubscription.CheckedChanged
        ' The subscription inputs are shown only while the box is ticked, matching the "U" rows
        ' that UpdateData keeps.
        If chkSubscription.Checked = False Then
            cbxSubscription.Visible = False
            dtpSubscription.Visible = False
        Else
            cbxSubscription.Visible = True
            dtpSubscription.Visible = True
        End If
    End Sub

    Private Sub chkDebtorAllowance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDebtAllowance.CheckedChanged
        'activate/deactivate datepicker and print button for Debtor Allowance
        If chkDebtAllowance.Checked = True Then
            dtpDebtAllowance.Visible = True
            btnDebtorAllowance.Visible = True
            txtDebtAllowanceNotes.Visible = True
            lblDebtorAllowanceNotes.Visible = True
        Else
            dtpDebtAllowance.Visible = False
            btnDebtorAllowance.Visible = False
            txtDebtAllowanceNotes.Visible = False
            lblDebtorAllowanceNotes.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' A letter is printed only for a saved payer. Unsaved changes must be saved first, or the
    ''' print is abandoned.
    ''' </summary>
    Private Sub btnDebtorAllowance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebtorAllowance.Click

        'check record card modified
        If Me.Modified Then

            'give user a choice to save the record card
            Dim Message As Windows.Forms.DialogResult
            ' Prompt offers only Yes and No. Choosing No leaves the card unsaved and opens no
            ' letter form.
            Message = Prompt("You must save this Payer before printing a Debtor Allowance letter. Do you want to save?", "Validate Payer", Windows.Forms.MessageBoxButtons.YesNo)

            Select Case Message
                Case Windows.Forms.DialogResult.Yes

                    ' The save runs first and the form opens only if UpdateOK reports success. A
                    ' failed save ends the click without printing.
                    UpdateData()
                    'if updating worked then display form
                    If UpdateOK() Then
                        'display form to select range of letters to print
                        Dim objForm As New frmPrintDebtorAllowanceLetter
                        ' m_Debtor identifies the payer whose letters the print form offers.
                        objForm.Display(True, m_Debtor)
                    End If
                Case Windows.Forms.DialogResult.No
                    Exit Sub
            End Select
        Else
            'display form to select range of letters to print
            Dim objForm As New frmPrintDebtorAllowanceLetter
            ' Without unsaved changes, the letter form opens directly for the stored payer.
            objForm.Display(True, m_Debtor)
        End If

    End Sub

    Private Sub txtEmail_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmail.Validating
        ' The address is trimmed before it is checked, so surrounding spaces are not rejected, and
        ' the trimmed text stays in the box.
        Me.txtEmail.Text = Me.txtEmail.Text.Trim
        If ValidEmailCheck(Me.txtEmail.Text) = False Then
            ' Setting e.Cancel keeps focus in the email box until ValidEmailCheck accepts its
            ' text.
            e.Cancel = True
        End If
    End Sub

    Private Sub meDDSortCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The raw masked text is checked, before UpdateData strips the dashes for storage.
        If ValidDDSortCodeCheck(Me.meDDSortCode.Text) = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtDDAccountNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDDAccountNo.Validating
        ' An account number rejected by ValidAccountNoCheck cancels the focus change, so the user
        ' must correct it before leaving the box.
        If ValidAccountNoCheck(Me.txtDDAccountNo.Text) = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtFaxNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFaxNo.Validating
        ' The fax, home phone and mobile boxes below share this pattern, each using its own check
        ' function.
        If ValidFaxNoCheck(Me.txtFaxNo.Text) = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtHomeTelNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHomeTelNo.Validating
        ' The home number is saved as LandLine1 in UpdateData, so this check governs what reaches
        ' that field.
        If ValidHomeTelNoCheck(Me.txtHomeTelNo.Text) = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtMobTelNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMobTelNo.Validating
        ' The mobile number is saved as Mobile1, and focus stays in the box until
        ' ValidMobTelNoCheck accepts it.
        If ValidMobTelNoCheck(Me.txtMobTelNo.Text) = False Then
            e.Cancel = True
        End If
    End Sub
End Class
