Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmSchool
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Fills the card from tblSchool, its contact (name, address, phone, notes, invoice details)
    ''' and its debtor (account number). The school's contact list is loaded with it.
    ''' </summary>
    Private Sub DisplayData()
        SuspendMenu()
        Try
            With tblSchool
                txtSchoolName.Text = .tblContactBySchoolID.ContactName
                txtAddress.Populate(.tblContactBySchoolID.AddressLine1, .tblContactBySchoolID.AddressLine2, .tblContactBySchoolID.Town, .tblContactBySchoolID.County, .tblContactBySchoolID.Country, .tblContactBySchoolID.PostCode)
                txtTelNo.Text = .tblContactBySchoolID.LandLine1
                txtFaxNo.Text = .tblContactBySchoolID.FaxNo
                txtEmailAddress.Text = .tblContactBySchoolID.Email
                txtWebSiteURL.Text = .tblContactBySchoolID.WebSiteURL
                TortenixRichTextEditor1.RTFText = .tblContactBySchoolID.Notes

                txtDFENumber.Text = .DFENumber
                txtFinancialCode.Text = .FinancialCode
                ' "I" is internal billing; anything else is invoiced ("E").
                rdoInternal.Checked = (.BillingMethod = "I")
                rdoInvoiced.Checked = Not rdoInternal.Checked
                txtPupilCount.Value = .PupilCount
                txtAccountNo.Text = .tblContactBySchoolID.tblDebtorByDebtor.AccountNo

                cbxArea.Value = .Area
                cbxDepartment.Value = .Department
                cbxFunding.Value = .Funding
                cbxSchoolType.Value = .SchoolType
                cbxProvisionType.Value = .ProvisionType

                chkAllocatedHoursPlan.Checked = .AllocHoursPlan.HasValue
                cboAllocatedHoursPlan.Value = .AllocHoursPlan
                txtAllocatedHours.Text = CStr(.AllocatedHours)
                pnlAllocatedHours.Visible = chkAllocatedHoursPlan.Checked

                chkProspectus.Checked = .ProspectusID.HasValue
                cbxProspectus.Value = .ProspectusID
                cbxProspectus.Visible = chkProspectus.Checked

                dtpSLAAgreed.Checked = .SLAAgreedDate.HasValue
                If .SLAAgreedDate.HasValue Then dtpSLAAgreed.Value = .SLAAgreedDate.Value

                ' The invoice details are used when any of them is filled in.
                txtInvoiceEmail.Text = .tblContactBySchoolID.INVEmail
                txtInvoiceTelNo.Text = .tblContactBySchoolID.INVTelNo
                txtInvoiceFaxNo.Text = .tblContactBySchoolID.INVFaxNo
                TortenixAddressInvoice.Populate(.tblContactBySchoolID.INVAddressLine1, .tblContactBySchoolID.INVAddressLine2, .tblContactBySchoolID.INVTown, .tblContactBySchoolID.INVCounty, .tblContactBySchoolID.INVCountry, .tblContactBySchoolID.INVPostCode)
                chkUseDifferentInvoiceDetails.Checked = Not (String.IsNullOrEmpty(.tblContactBySchoolID.INVAddressLine1) AndAlso String.IsNullOrEmpty(.tblContactBySchoolID.INVPostCode) AndAlso String.IsNullOrEmpty(.tblContactBySchoolID.INVEmail) AndAlso String.IsNullOrEmpty(.tblContactBySchoolID.INVTelNo) AndAlso String.IsNullOrEmpty(.tblContactBySchoolID.INVFaxNo))
                gbxInvoice.Visible = chkUseDifferentInvoiceDetails.Checked

                txtComposition.Text = CStr(.CompositionTotal)
                txtCurrentAppointment.Text = CStr(.CurrentAppointmentTotal)
                txtCurrentVacancies.Text = CStr(Math.Max(0, .CompositionTotal - .CurrentAppointmentTotal))
            End With

            DisplayContactNameAndButton()
            TortenixContactList1.Display(m_FunctionKey, tblSchool.SchoolID, tblSchool.PrimaryContactID, tblSchool.SecondaryContactID)
        Finally
            ResumeMenu()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the card back to tblSchool and its contact. Unticked options store Nothing.
    ''' </summary>
    Public Overrides Sub UpdateData()
        With tblSchool
            .tblContactBySchoolID.ContactName = txtSchoolName.Text
            .tblContactBySchoolID.AddressLine1 = txtAddress.AddressLine1
            .tblContactBySchoolID.AddressLine2 = txtAddress.AddressLine2
            .tblContactBySchoolID.Town = txtAddress.Town
            .tblContactBySchoolID.County = txtAddress.County
            .tblContactBySchoolID.Country = txtAddress.Country
            .tblContactBySchoolID.PostCode = txtAddress.PostCode
            .tblContactBySchoolID.LandLine1 = txtTelNo.Text
            .tblContactBySchoolID.FaxNo = txtFaxNo.Text
            .tblContactBySchoolID.Email = txtEmailAddress.Text
            .tblContactBySchoolID.WebSiteURL = txtWebSiteURL.Text
            .tblContactBySchoolID.Notes = TortenixRichTextEditor1.RTFText

            .DFENumber = txtDFENumber.Text
            .FinancialCode = txtFinancialCode.Text
            .BillingMethod = If(rdoInternal.Checked, "I", "E")
            .PupilCount = CInt(Val(txtPupilCount.Value))
            .tblContactBySchoolID.tblDebtorByDebtor.AccountNo = txtAccountNo.Text

            .Area = cbxArea.Value
            .Department = cbxDepartment.Value
            .Funding = cbxFunding.Value
            .SchoolType = cbxSchoolType.Value
            If cbxProvisionType.Value IsNot Nothing Then .ProvisionType = cbxProvisionType.Value

            If chkAllocatedHoursPlan.Checked Then
                .AllocHoursPlan = cboAllocatedHoursPlan.Value
                .AllocatedHours = CSng(Val(txtAllocatedHours.Text))
            Else
                .AllocHoursPlan = Nothing
                .AllocatedHours = 0
            End If

            If chkProspectus.Checked Then
                .ProspectusID = cbxProspectus.Value
            Else
                .ProspectusID = Nothing
            End If

            If dtpSLAAgreed.Checked Then
                .SLAAgreedDate = dtpSLAAgreed.Value
            Else
                .SLAAgreedDate = Nothing
            End If

            ' Unticking the invoice details clears them, so the school address is invoiced again.
            If chkUseDifferentInvoiceDetails.Checked Then
                .tblContactBySchoolID.INVAddressLine1 = TortenixAddressInvoice.AddressLine1
                .tblContactBySchoolID.INVAddressLine2 = TortenixAddressInvoice.AddressLine2
                .tblContactBySchoolID.INVTown = TortenixAddressInvoice.Town
                .tblContactBySchoolID.INVCounty = TortenixAddressInvoice.County
                .tblContactBySchoolID.INVPostCode = TortenixAddressInvoice.PostCode
                .tblContactBySchoolID.INVCountry = TortenixAddressInvoice.Country
                .tblContactBySchoolID.INVEmail = txtInvoiceEmail.Text
                .tblContactBySchoolID.INVTelNo = txtInvoiceTelNo.Text
                .tblContactBySchoolID.INVFaxNo = txtInvoiceFaxNo.Text
            Else
                .tblContactBySchoolID.INVAddressLine1 = ""
                .tblContactBySchoolID.INVAddressLine2 = ""
                .tblContactBySchoolID.INVTown = ""
                .tblContactBySchoolID.INVCounty = ""
                .tblContactBySchoolID.INVPostCode = ""
                .tblContactBySchoolID.INVCountry = ""
                .tblContactBySchoolID.INVEmail = ""
                .tblContactBySchoolID.INVTelNo = ""
                .tblContactBySchoolID.INVFaxNo = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the school, then each tab that has been loaded. The ledger must balance before
    ''' anything is saved; a tab that fails stops the save there, and what was saved before stays
    ''' saved.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        Try
            If LedgerDisplayed AndAlso Not TortenixLedger.UpdateOK Then
                CoreFunctions.ShowErrorMessage("Please clear the ledger allocation balance", "School Update")
                Return False
            End If

            If CurDisplayType = formDisplayType.RecordCard AndAlso Not (tblSchool.ChangeTracker.State = ObjectState.Deleted) Then
                Dim dtoSchool As dtoSchoolLookup
                If Exists Then
                    dtoSchool = LKbm.Current
                Else
                    dtoSchool = New dtoSchoolLookup
                    LKView.Add(dtoSchool)
                End If
                dtoSchool.ID = tblSchool.SchoolID
                dtoSchool.Name = tblSchool.tblContactBySchoolID.ContactName
                dtoSchool.AddressLine1 = tblSchool.tblContactBySchoolID.AddressLine1
                dtoSchool.AddressLine2 = tblSchool.tblContactBySchoolID.AddressLine2
                dtoSchool.Town = tblSchool.tblContactBySchoolID.Town
                dtoSchool.County = tblSchool.tblContactBySchoolID.County
                dtoSchool.PostCode = tblSchool.tblContactBySchoolID.PostCode
                dtoSchool.TelNo = tblSchool.tblContactBySchoolID.LandLine1
                dtoSchool.Email = tblSchool.tblContactBySchoolID.Email
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            Using ls As New School(Common.ConnectionKey)
                ls.UpdateSchool(UpdateContext, tblSchool)
            End Using
            Exists = True

            If ScheduleDisplayed Then TortenixSchedule1.UpdateSchedule()
            If HireDetailsDisplayed AndAlso TortenixResourceHireLoan1.HasChanges Then
                If Not TortenixResourceHireLoan1.UpdateOK() Then Return False
            End If
            If CorrespondenceDisplayed Then TortenixCorrespondence.UpdateContactActivity()
            If SchoolBillingAdjustmentsDisplayed AndAlso Not TortenixDebtorBillingAdjustment1.UpdateOk Then Return False
            If AppointmentDisplayed AndAlso Not TortenixGovAppointment1.UpdateOK Then Return False
            If CompositionDisplayed AndAlso Not TortenixGovComposition1.UpdateOK Then Return False
            If MeetingDisplayed AndAlso Not TortenixGovMeeting1.UpdateOk Then Return False
            If OfstedDisplayed AndAlso Not TortenixOfstedInspection1.UpdateOK Then Return False
            If ProfileDisplayed Then TortenixUserPublishProfile1.UpdateProfile()

            RaiseEvent UpdateContact()
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "School Update")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each tab's control gets the click first; the first that handles it ends the search.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        If TortenixSchedule1.RibbonToolClick(e, False) Then Return True
        If TortenixRichTextEditor1.RibbonToolClick(e) Then Return True
        If TortenixCorrespondence.RibbonToolClick(e) Then Return True
        If TortenixContactList1.RibbonToolClick(e) Then Return True
        If TortenixResourceHireLoan1.RibbonToolClick(e) Then Return True
        If TortenixLedger.RibbonToolClick(e) Then Return True
        If TortenixDebtorBillingAdjustment1.RibbonToolClick(e) Then Return True
        If TortenixGovAppointment1.RibbonToolClick(e) Then Return True
        If TortenixGovComposition1.RibbonToolClick(e) Then Return True
        If TortenixGovMeeting1.RibbonToolClick(e) Then Return True
        If TortenixOfstedInspection1.RibbonToolClick(e) Then Return True
        Return False
    End Function

#Region "Tabs"

    Private Sub showSchedule()
        If TortenixSchedule1 Is Nothing OrElse ScheduleDisplayed Then Exit Sub
        ' The school's charge category and provision type are the defaults of new activity plans.
        TortenixSchedule1.Display(m_FunctionKey, "S", tblSchool.SchoolID, tblSchool.Funding, tblSchool.ProvisionType, Guid.Empty, tblSchool.tblContactBySchoolID.ContactName, New dRequestSaveCallBack(AddressOf requestSaveCallBack), New dModifiedCallBack(AddressOf ModifiedCallback), New dShowPopupMenu(AddressOf ShowPopupMenu), New dDisplayActionInProgress(AddressOf DisplayActionInProgress))
        ScheduleDisplayed = True
    End Sub

    Private Sub showHireDetails()
        If TortenixResourceHireLoan1 Is Nothing OrElse HireDetailsDisplayed Then Exit Sub
        TortenixResourceHireLoan1.Display(m_FunctionKey, tblSchool.tblContactBySchoolID, "S")
        HireDetailsDisplayed = True
    End Sub

    ''' <summary>
    ''' The school's ledger is its debtor account's.
    ''' </summary>
    Private Sub ShowLedger()
        If TortenixLedger Is Nothing OrElse LedgerDisplayed Then Exit Sub
        Dim lDebtor = tblSchool.tblContactBySchoolID.tblDebtorByDebtor
        TortenixLedger.Display(m_FunctionKey, 127, tblSchool.SchoolID, lDebtor.Classification, New dShowPopupMenu(AddressOf ShowPopupMenu), m_tblParameterFinance.UseDetailedAllocation, lDebtor.DDEnabled)
        LedgerDisplayed = True
    End Sub

    Private Sub ShowSchoolBillingAdjustments()
        If TortenixDebtorBillingAdjustment1 Is Nothing OrElse SchoolBillingAdjustmentsDisplayed Then Exit Sub
        TortenixDebtorBillingAdjustment1.Display(m_FunctionKey, tblSchool.SchoolID, tblSchool.tblContactBySchoolID.tblDebtorByDebtor.Classification, Nothing, AddressOf ShowPopupMenu)
        SchoolBillingAdjustmentsDisplayed = True
    End Sub

    Private Sub showComposition()
        If TortenixGovComposition1 Is Nothing OrElse CompositionDisplayed Then Exit Sub
        TortenixGovComposition1.Display(tblSchool.SchoolID, TortenixGovAppointment1.ListGovApp)
        CompositionDisplayed = True
    End Sub

    Private Sub showMeetings()
        If TortenixGovMeeting1 Is Nothing OrElse MeetingDisplayed Then Exit Sub
        TortenixGovMeeting1.DisplaySchool(tblSchool.SchoolID)
        MeetingDisplayed = True
    End Sub

    Private Sub showOfsted()
        If TortenixOfstedInspection1 Is Nothing OrElse OfstedDisplayed Then Exit Sub
        TortenixOfstedInspection1.Display(tblSchool.SchoolID)
        OfstedDisplayed = True
    End Sub

    Private Sub showCorrespondence()
        If TortenixCorrespondence Is Nothing OrElse CorrespondenceDisplayed Then Exit Sub
        TortenixCorrespondence.Display(m_FunctionKey, tblSchool.SchoolID, New dShowPopupMenu(AddressOf ShowPopupMenu))
        CorrespondenceDisplayed = True
    End Sub

    Private Sub showProfile()
        If TortenixUserPublishProfile1 Is Nothing OrElse ProfileDisplayed Then Exit Sub
        TortenixUserPublishProfile1.Display(m_FunctionKey, "S", tblSchool.SchoolID)
        ProfileDisplayed = True
    End Sub

#End Region

    ''' <summary>
    ''' Shows each contact slot's name, with the edit button for a set slot and the search button
    ''' for an empty one; delete is only offered on a set slot. A view-only card offers neither.
    ''' </summary>
    Private Sub DisplayContactNameAndButton()
        ShowContactSlot(txtPrimaryContact, tblSchool.PrimaryContactID, tblSchool.tblContactByPrimaryContactID)
        ShowContactSlot(txtSecondaryContact, tblSchool.SecondaryContactID, tblSchool.tblContactBySecondaryContactID)
        ShowContactSlot(txtThirdContact, tblSchool.ThirdContactID, tblSchool.tblContactByThirdContactID)

        If CurDisplayType = formDisplayType.View And Exists Then
            For Each txt In {txtPrimaryContact, txtSecondaryContact, txtThirdContact}
                txt.ButtonsRight(0).Enabled = False
                txt.ButtonsRight(1).Enabled = False
            Next
        End If
    End Sub

    Private Sub ShowContactSlot(txt As Infragistics.Win.UltraWinEditors.UltraTextEditor, ContactID As Guid?, tblContact As tblContact)
        If ContactID.HasValue AndAlso tblContact IsNot Nothing Then
            txt.Text = tblContact.Title & " " & tblContact.FirstName & " " & tblContact.LastName
            txt.ButtonsRight(0).Appearance.Image = My.Resources.Edit16
            txt.ButtonsRight(1).Enabled = True
        Else
            txt.Text = ""
            txt.ButtonsRight(0).Appearance.Image = My.Resources.MakeUp16
            txt.ButtonsRight(1).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A percentage of 0 hides the progress bar; any other value shows it on a 0 to 100 scale.
    ''' </summary>
    Private Sub TortenixSchedule_ProgressPercentage(ByVal msg As String, ByVal Percentage As Integer)
        If Percentage = 0 Then
            ProgressVisible = False
        Else
            ProgressVisible = True
            ProgressMaximum = 100
            ProgressText = msg
            ProgressValue = Percentage
        End If
    End Sub

End Class
