' Loads, checks and saves a payer (debtor) record on a record-card form. DisplayData copies
' tblDebtor and its contact into the controls, sets field and tab visibility from the direct-debit
' flag, the contact type and m_DebtorSummary, fills the pupil grid and loads whichever data tab is
' active. UpdateOK runs the validations that block a save, mirrors contact details into the lookup
' list, and writes the debtor, merging a new payer into an existing contact where one matches. It
' then saves each sub-tab whose Loaded flag is set and raises the change events.
' DisplayAccountLabels turns the status code and checkboxes into summary text.
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Manager.DataObject

Partial Public Class frmPupilPayer
    Inherits frmRecordCardBase

#Region "Form Variables"

#End Region

    ''' <summary>
    ''' Returns False to keep the card open and unsaved. The account number, status, ledger and
    ''' resource-hire checks all run before the debtor is written. The billing adjustment, tuition
    ''' credit and notes steps run after the write, so a False from them comes after the debtor is
    ''' already stored.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        ' The duplicate check runs only in manual numbering mode; in automatic mode the number
        ' comes from the saved debtor, as shown near the end of this method.
        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).ManualDebtorAccountNo Then
            Dim dtoDebtorList As New List(Of dtoDebtorLookup)

            If Me.txtDebtorAccountNo.Text <> "" Then
                Using coDebtor As New Debtor(Common.ConnectionKey)
                    ' Finds debtors in the same classification whose AccountNo equals the typed
                    ' text.
                    dtoDebtorList = coDebtor.DebtorLookup(True, tblDebtor.Classification, "AccountNo", Me.txtDebtorAccountNo.Text)
                End Using
                If dtoDebtorList.Count <> 0 Then
                    ' Only the first match is compared. A match whose ID is this debtor's own ID
                    ' means the number is unchanged, so no prompt appears; for example, editing
                    ' debtor 42 and finding ID 42.
                    If dtoDebtorList(0).ID <> tblDebtor.Debtor Then
                        ' Yes lets the save go on with the shared number; No and Cancel both stop
                        ' it.
                        Select Case CoreFunctions.Prompt("The account number you have entered has already been used for a different debtor. Do you want to continue to save this record?", "Validate Payer", MessageBoxButtons.YesNoCancel)
                            Case Windows.Forms.DialogResult.No, Windows.Forms.DialogResult.Cancel
                                Return False
                        End Select
                    End If
                End If
            End If
        End If
        ' An account status must be chosen; DisplayAccountLabels recognises the codes N, H and C.
        If Me.optAccountStatus.Value Is Nothing Then
            CoreFunctions.ShowMessage("Please set the Account Status of the Debtor before saving", "Save Debtor")
            Return False
        End If

        Try
            ' The change-of-address dialog appears only for an existing individual whose address
            ' was edited since DisplayData cleared AddressChanged. Its outcome is not checked, so
            ' the save continues either way.
            If Not tblDebtor.ChangeTracker.State = ObjectState.Added Then
                If AddressChanged Then
                    If Me.optContactType.Value = "I" Then
                        Dim strBusName As String = "PupilPayerIndividual"
                        Using frmChangeAddress As frmChangeAddress = New frmChangeAddress()
                        If frmChangeAddress.Populate(formDisplayType.Dialog, tblDebtor.Debtor, strBusName, tblDebtor.tblContactByDebtor.LandLine1, _
                                                     tblDebtor.tblContactByDebtor.AddressLine1, tblDebtor.tblContactByDebtor.AddressLine2, tblDebtor.tblContactByDebtor.Town, tblDebtor.tblContactByDebtor.County, tblDebtor.tblContactByDebtor.PostCode) Then
                            frmChangeAddress.ShowDialog()
                        End If
                        End Using
                    End If
                End If
            End If

            ' The ledger is checked only when its tab has been loaded; an unbalanced allocation
            ' blocks the save.
            If LedgerLoaded Then
                If Not TortenixLedger1.UpdateOK Then
                    CoreFunctions.ShowErrorMessage("Please clear the ledger allocation balance", "Payers Update")
                    Return False
                End If
            End If

            ' This stays Nothing for existing records. Only a new record's lookup entry is created
            ' here, and it is added to LKView after the debtor write succeeds.
            Dim dtoNewDebtor As dtoDebtorLookup = Nothing
            If CurDisplayType = formDisplayType.RecordCard Then
                If Not (tblDebtor.ChangeTracker.State = ObjectState.Deleted) Then
                    Dim dtoDebtor As dtoDebtorLookup
                    ' An existing record updates the current lookup item in place, so its list row
                    ' shows the new contact details.
                    If Exists Then
                        dtoDebtor = LKbm.Current
                    Else
                        dtoDebtor = New dtoDebtorLookup
                        dtoNewDebtor = dtoDebtor
                    End If
                    dtoDebtor.ID = tblDebtor.Debtor
                    dtoDebtor.ContactName = tblDebtor.tblContactByDebtor.ContactName
                    dtoDebtor.ContactFirstName = tblDebtor.tblContactByDebtor.FirstName
                    dtoDebtor.ContactLastName = tblDebtor.tblContactByDebtor.LastName
                    dtoDebtor.ContactTitle = tblDebtor.tblContactByDebtor.Title
                    dtoDebtor.AddressLine1 = tblDebtor.tblContactByDebtor.AddressLine1
                    dtoDebtor.AddressLine2 = tblDebtor.tblContactByDebtor.AddressLine2
                    dtoDebtor.Town = tblDebtor.tblContactByDebtor.Town
                    dtoDebtor.County = tblDebtor.tblContactByDebtor.County
                    dtoDebtor.PostCode = tblDebtor.tblContactByDebtor.PostCode
                    dtoDebtor.TelNo = tblDebtor.tblContactByDebtor.LandLine1
                    ' Stepping the position forward and back, then restoring the saved index,
                    ' moves the binding off the edited item and back onto it. On the last row, +=
                    ' 1 cannot move, and the restore brings the position back after the -= 1.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos
                End If
            End If

            ' Resource hire is saved only when it has changes; a failure stops the save before the
            ' debtor is written.
            If TortenixResourceHireLoan1.HasChanges Then
                If Not TortenixResourceHireLoan1.UpdateOK() Then
                    Return False
                End If
            End If

            Using coDebtor As New Debtor(Common.ConnectionKey)
                ' For a new payer, the entered contact details are matched against existing
                ' contacts. If the matching contact already has a debtor, the save is refused as a
                ' duplicate. If it has none, the new details are merged into that contact and
                ' reused.
                If tblDebtor.ChangeTracker.State = ObjectState.Added Then
                    Dim tblContact As tblContact = New tblContact
                    Using coContact As New Contact(Common.ConnectionKey)
                        tblContact = coContact.CheckContact(tblDebtor.tblContactByDebtor)
                    End Using
                    Dim tblDebt As tblDebtor = Nothing
                    If tblContact IsNot Nothing Then
                        tblDebt = coDebtor.CheckDebtor(tblContact.ContactID)
                    End If
                    If tblDebt IsNot Nothing Then
                        Dim strMessage As String = "A payer record already exists with these details. Please amend the original record."
                        Dim strCaption As String = "Validate Payer"
                        CoreFunctions.ShowMessage(strMessage, strCaption)
                        Return False
                    End If
                    If tblContact IsNot Nothing Then
                        Using coContact As New Contact(Common.ConnectionKey)
                            tblContact = coContact.MergeContact(tblContact, tblDebtor.tblContactByDebtor)
                        End Using
                        ' The debtor key becomes the existing contact's ID, so the new payer hangs
                        ' off that contact. The contact is marked modified so the merged details
                        ' are saved with the debtor.
                        tblDebtor.Debtor = tblContact.ContactID
                        tblDebtor.tblContactByDebtor = tblContact
                        tblDebtor.tblContactByDebtor.MarkAsModified()
                        coDebtor.UpdateDebtor(UpdateContext, tblDebtor)
                    Else
                        coDebtor.UpdateDebtor(UpdateContext, tblDebtor)
                    End If
                Else
                    coDebtor.UpdateDebtor(UpdateContext, tblDebtor)
                End If
            End Using
            ' The ID is copied after the write because a new debtor's key is only settled by the
            ' merge above or by the update itself.
            If dtoNewDebtor IsNot Nothing Then
                dtoNewDebtor.ID = tblDebtor.Debtor
                LKView.Add(dtoNewDebtor)
            End If
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Updating Pupil Payer Error")
            Return False
        End Try

        ' Sub-tabs are saved only if they were loaded. On failure, Modified is set back to True so
        ' the form still treats the record as unsaved, although the debtor has already been
        ' written.
        If DebtorBillingAdjustmentsLoaded Then
            If Not TortenixDebtorBillingAdjustment1.UpdateOk Then
                Modified = True
                Return False
            End If
        End If

        If PupilTuitionCreditLoaded Then
            If Not TortenixTuitionCredits1.UpdateOk() Then
                Modified = True
                Return False
            End If
        End If

        ' Correspondence errors are caught separately so the message names correspondence as the
        ' failing step.
        Try
            If CustomerNotesLoaded Then
                TortenixCustomerNotes1.UpdateContactActivity()
            End If

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Updating Pupil Payer - Correspondence Error")
            Return False
        End Try

        ' The results of the summons and user-access saves are not checked. Clearing
        ' AccessDisplayed means access is saved again only after that tab is shown again.
        If SummonLoaded Then
            TortenixSummons1.UpdateOk()
        End If

        ' Remissions are written with the same UpdateContext as the debtor, from the list held in
        ' m_tblDebtorRemissionList.
        If Me.RemissionsLoaded Then
            Using coDebtor As New Debtor(Common.ConnectionKey)
                coDebtor.UpdateDebtorRemissions(UpdateContext, m_tblDebtorRemissionList)
            End Using
        End If

        If AccessDisplayed Then
            TortenixUserAccess1.UpdateOK()
            AccessDisplayed = False
        End If

        TortenixUserPublishProfile1.UpdateProfile()

        ' In automatic numbering mode, the textbox is refreshed from the saved debtor so it shows
        ' the number that was assigned.
        If Not ParameterFinance.tblParameterFinance(Common.ConnectionKey).ManualDebtorAccountNo Then
            Me.txtDebtorAccountNo.Text = tblDebtor.AccountNo
        End If

        ' UpdateContact is raised before Modified is cleared, and PayerChangeComplete after it,
        ' with the saved debtor passed along.
        RaiseEvent UpdateContact()
        Modified = False
        RaiseEvent PayerChangeComplete(tblDebtor)
        ' This validity check runs after the save and the events, so a False here comes back with
        ' the record already saved and Modified cleared.
        If TortenixDebtorBillingAdjustment1 IsNot Nothing Then
            If Not TortenixDebtorBillingAdjustment1.IsValid Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Menu and layout are suspended while controls are filled and always resumed in Finally.
    ''' Exceptions are rethrown unchanged.
    ''' </summary>
    Private Sub DisplayData()
        m_Debtor = tblDebtor.Debtor

        SuspendMenu()
        Try
            SuspendLayout()

            'DebtorAccountNumber
            Dim blnManualKeyEntry As Boolean
            Dim tblParameter As tblParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)
            blnManualKeyEntry = tblParameter.ManualDebtorAccountNo
            ' In manual mode, an existing record shows its stored number and a new record shows
            ' the parameter default. In automatic mode, an empty number shows "000000", a numeric
            ' one is zero-padded to six digits ("42" becomes "000042"), and anything else is shown
            ' as stored.
            If blnManualKeyEntry Then
                If Exists Then
                    Me.txtDebtorAccountNo.Text = tblDebtor.AccountNo
                Else
                    Me.txtDebtorAccountNo.Text = tblParameter.DefaultDebtorAccountNo
                End If
            Else
                If tblDebtor.AccountNo = "" Then
                    Me.txtDebtorAccountNo.Text = "000000"
                Else
                    If IsNumeric(tblDebtor.AccountNo) = True Then
                        Me.txtDebtorAccountNo.Text = Format(CInt(tblDebtor.AccountNo), "000000")
                    Else
                        Me.txtDebtorAccountNo.Text = tblDebtor.AccountNo
                    End If
                End If
            End If

            Me.chkDDEnabled.Checked = tblDebtor.DDEnabled

            Me.txtDDAccountName.Text = tblDebtor.DDAccountName
            Me.txtDDAccountNo.Text = tblDebtor.DDAccountNo
            Me.curDDAmount.Value = tblDebtor.DDAmount
            Me.meDDSortCode.Text = tblDebtor.DDSortCode
            Me.txtDDRef.Text = tblDebtor.DDRef
            Me.dtpStartDate.Value = tblDebtor.DDStartDate

            Call DisplayContactNameAndButton()

            'Direct Debit
            If Me.chkDDEnabled.Checked Then
                Me.txtDDAccountName.Visible = True
                Me.lblDDAccountName.Visible = True
                Me.txtDDAccountNo.Visible = True
                Me.lblDDAccountNo.Visible = True
                Me.curDDAmount.Visible = True
                Me.lblDDAmount.Visible = True
                Me.meDDSortCode.Visible = True
                Me.lblDDSortcode.Visible = True
                Me.dtpStartDate.Visible = True
                Me.lblStartDate.Visible = True
                Me.txtDDRef.Visible = True
                Me.lblDDRef.Visible = True
            Else
                Me.txtDDAccountName.Visible = False
                Me.lblDDAccountName.Visible = False
                Me.txtDDAccountNo.Visible = False
                Me.lblDDAccountNo.Visible = False
                Me.curDDAmount.Visible = False
                Me.lblDDAmount.Visible = False
                Me.meDDSortCode.Visible = False
                Me.lblDDSortcode.Visible = False
                Me.dtpStartDate.Visible = False
                Me.lblStartDate.Visible = False
                Me.txtDDRef.Visible = False
                Me.lblDDRef.Visible = False
            End If

            'Fax Number
            Me.txtFaxNo.Text = tblDebtor.tblContactByDebtor.FaxNo

            'DayTimeTel
            Me.txtHomeTelNo.Text = tblDebtor.tblContactByDebtor.LandLine1

            'MobileNo
            Me.txtMobTelNo.Text = tblDebtor.tblContactByDebtor.Mobile1

            'BusinessTel No
            Me.txtBusinessNo.Text = tblDebtor.tblContactByDebtor.LandLine2

            'EMail
            Me.txtEmail.Text = tblDebtor.tblContactByDebtor.Email
            Me.txtNotes.RTFText = tblDebtor.tblContactByDebtor.Notes

            ' Without a debt allowance, the date picker shows the current date and time instead of
            ' a stored date.
            If tblDebtor.DebtAllowance Then
                Me.chkDebtAllowance.Checked = True
                Me.dtpDebtAllowance.Value = tblDebtor.DebtAllowanceDate
            Else
                Me.chkDebtAllowance.Checked = False
                Me.dtpDebtAllowance.Value = Now()
            End If
            Me.txtDebtAllowanceNotes.Value = tblDebtor.DebtAllowanceNotes

            txtAddress.Populate(tblDebtor.tblContactByDebtor.AddressLine1, tblDebtor.tblContactByDebtor.AddressLine2, tblDebtor.tblContactByDebtor.Town _
                 , tblDebtor.tblContactByDebtor.County, tblDebtor.tblContactByDebtor.Country, tblDebtor.tblContactByDebtor.PostCode)

            ' An individual shows a mobile number, a "Home Tel No" caption and the GA name,
            ' address and status fields. An organisation hides the mobile number and shows a
            ' single contact name.
            If tblDebtor.tblContactByDebtor.Individual Then
                Me.optContactType.Value = "I"
                Me.lblContactTypeExisting.Text = "Individual"
                Me.lblHomeTelNo.Text = "Home Tel No:"
                Me.lblMobTelNo.Visible = True
                Me.txtMobTelNo.Visible = True
                txtContactName.Populate(tblDebtor.tblContactByDebtor.Title, tblDebtor.tblContactByDebtor.FirstName, tblDebtor.tblContactByDebtor.MiddleName _
                                            , tblDebtor.tblContactByDebtor.LastName)

                txtGAName.Populate(tblDebtor.GATitle, tblDebtor.GAFirstName, "", tblDebtor.GALastName)

                txtGAAddres.Populate(tblDebtor.GAAddressLine1, tblDebtor.GAAddressLine2, tblDebtor.GATown, "", tblDebtor.GAPostcode)

                ' An empty GAStatus is shown as "N".
                Me.optGA1Status.Value = IIf(tblDebtor.GAStatus = "", "N", tblDebtor.GAStatus)

                Me.dtpGAAppDate.Value = tblDebtor.GAApplicationDate

                ' This tests the defaulted option value, so an empty status leaves the box
                ' unticked.
                If Me.optGA1Status.Value = "N" Then
                    Me.chkGAEnable.Checked = False
                Else
                    Me.chkGAEnable.Checked = True
                End If

            Else
                'Organisation Details
                Me.optContactType.Value = "O"
                Me.lblContactTypeExisting.Text = "Organisation"
                Me.lblHomeTelNo.Text = "Office Tel No:"
                Me.lblMobTelNo.Visible = False
                Me.txtMobTelNo.Visible = False
                Me.txtOrgContactName.Text = tblDebtor.tblContactByDebtor.ContactName
            End If

            'Pupil Summary
            Me.optAccountStatus.Value = tblDebtor.DebtorStatus
            DisplayAccountLabels()
            Me.chkUseRemLet.Checked = tblDebtor.UseReminderLetter

            Me.TabControl1.SelectedTab = Me.TabControl1.Tabs(0)
            ' Modified starts as ConvertFromContact, so a record converted from a contact opens
            ' already marked as changed. AddressChanged is cleared so that UpdateOK only reacts to
            ' later address edits.
            Modified = ConvertFromContact
            AddressChanged = False

            ' The Access tab is hidden for organisations.
            If Not tblDebtor.tblContactByDebtor.Individual Then
                Me.TabControl1.Tabs!Access.Visible = False
            End If

            ' In summary mode, the payer summary panel replaces the Pupils and Hire tabs;
            ' otherwise the panel is hidden and both tabs are shown.
            If m_DebtorSummary Then
                Me.TortenixPayerSummary1.Display(tblDebtor.Debtor)
                Me.TabControl1.Tabs!Pupils.Visible = False
                Me.TabControl1.Tabs!Hire.Visible = False
            Else
                Me.TortenixPayerSummary1.Visible = False
                Me.TabControl1.Tabs!Pupils.Visible = True
                Me.TabControl1.Tabs!Hire.Visible = True

            End If

            ProfileLoaded = False
            'Load Grid

            Using coDebtor As New Debtor(Common.ConnectionKey)
                ' The pupil grid is filled from the debtor summary. A Nothing result is replaced
                ' with an empty list so the grid still binds. The resource-hire list always starts
                ' out empty here.
                m_dtoPupilLookuplist = coDebtor.GetDebtorSummary(m_Debtor, True).dtoPupilLookupList
            End Using

            If m_dtoPupilLookuplist Is Nothing Then
                m_dtoPupilLookuplist = New List(Of dtoPupilLookup)
            End If
            Me.bsPupilLookup.DataSource = m_dtoPupilLookuplist
            Me.dgPupils.DataSource = Me.bsPupilLookup

            m_dtoResourceHireLookupList = New List(Of dtoPupilResourceSummary)
            Me.bsResourceHire.DataSource = m_dtoResourceHireLookupList

            ' Only the currently active one of these tabs has its content loaded here.
            If Me.TabControl1.Tabs!Ledger.Active Then
                Call LoadLedger()
            ElseIf Me.TabControl1.Tabs!Correspondence.Active Then
                Call LoadCustomerNotes()
            ElseIf Me.TabControl1.Tabs.Item("BillingAdjustment").Active Then
                Call LoadBillingAdjustments()
            ElseIf Me.TabControl1.Tabs!TuitionCredit.Active Then
                Call LoadTuitionCredits()
            End If

        Catch ex As Exception
            Throw
        Finally
            ResumeMenu()
            ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Status codes other than N, H and C leave the text unchanged. The checkboxes are read, so
    ''' this must run after they are set, as DisplayData does.
    ''' </summary>
    Private Sub DisplayAccountLabels()
        Select Case Me.optAccountStatus.Value
            Case "N"
                Me.txtAccountStatus.Text = "Normal"
            Case "H"
                Me.txtAccountStatus.Text = "Held"
            Case "C"
                Me.txtAccountStatus.Text = "Closed"
        End Select

        If Me.chkDebtAllowance.Checked Then
            Me.txtDebtAllowanceStatus.Text = "In Place"
        Else
            Me.txtDebtAllowanceStatus.Text = "Not in Place"
        End If

        If Me.chkDDEnabled.Checked Then
            Me.txtDirectDebitStatus.Text = "In Place"
        Else
            Me.txtDirectDebitStatus.Text = "Not in Place"
        End If
    End Sub


End Class
