' Handles the school record card's form events. Edits in fields and child controls set the shared
' Modified flag, either directly or through FormDataChanged. Tab changes are gated until the
' record exists, and each tab swaps the visible ribbon tabs. Education parameters configure which
' fields appear and how they are labelled on load. The three contact slots on tblSchool are filled
' through a contact search or a contact edit form, whose callbacks write back through
' UpdateSchoolWithContact using slot numbers 1 to 3.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataAccess
Imports Tortenix.DataProxy

Partial Public Class frmSchool
    Inherits frmRecordCardBase

#Region "Contact Names"

#End Region

    ''' <summary>
    ''' Has no Handles clause, so it only runs if wired elsewhere; it records a ledger change as an
    ''' unsaved edit.
    ''' </summary>
    Private Sub ctlLgr_LedgerChanged()
        Modified = True
    End Sub

    ''' <summary>
    ''' AddHandlers also attaches FormDataChanged to this same CheckedChanged event, so one toggle
    ''' runs both this visibility update and the change notification.
    ''' </summary>
    Private Sub chkAllocatedHoursPlan_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllocatedHoursPlan.CheckedChanged

        ' The allocated-hours panel is visible exactly while the plan checkbox is ticked, so
        ' unticking hides the entered hours without clearing them.
        pnlAllocatedHours.Visible = chkAllocatedHoursPlan.Checked

    End Sub

    ''' <summary>
    ''' Cancelling here keeps the current tab selected. It only applies once SchoolDisplayed is set,
    ''' so tab changes made while the record is being loaded are never blocked.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) Handles TabControl1.SelectedTabChanging
        If Not SchoolDisplayed Then Return

        ' The hire/loan and schedule tabs cannot be opened for an unsaved school, because their
        ' content is tied to a stored record. Every other tab stays reachable.
        If Not Exists Then
            Select Case e.Tab.Key
                Case "HireLoan", "SchoolScheduleTab"
                    CoreV4.CoreFunctions.ShowInformation("Please save the record before viewing this tab.", "School")
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each case loads its page's content and then hides every ribbon tab except its own before
    ''' showing that one. The eleven managed ribbon tabs are Schedule, Notes, Correspondence,
    ''' Ledger, BillingAdjustment, HireLoan, Contact, Appointment, Composition, Meeting and Ofsted.
    ''' A new ribbon tab therefore needs a Hide line added to every case, including Profile and Case
    ''' Else, or it will linger when the user moves to another page.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabControl1.SelectedTabChanged
        If Not SchoolDisplayed Then
            Return
        End If

        ' For example, selecting "GovOfstedTab" calls showOfsted, hides the other ten tabs and
        ' shows "Ofsted". Selecting a key not listed falls to Case Else and hides all eleven.
        Select Case e.Tab.Key
            Case "SchoolScheduleTab"
                showSchedule()
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("Schedule", True)

            Case "SchoolLedgerTab"
                ShowLedger()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("Ledger", True)

            Case "SchoolBillingAdjustmentTab"
                ShowSchoolBillingAdjustments()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("BillingAdjustment", True)

            ' The Notes page loads no content here; only the ribbon is switched.
            Case "Notes"
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")

                ShowRibbonTab("Notes", True)

            Case "Correspondence"
                showCorrespondence()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")

                ShowRibbonTab("Correspondence", True)

            Case "HireLoan"
                showHireDetails()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")

                ShowRibbonTab("HireLoan", True)

            ' The contacts page loads nothing here either. Its "Contact" ribbon tab is shown while
            ' the other ten are hidden.
            Case "SchoolContactsTab"
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("Contact", True)

            ' Profile loads its content but shows no ribbon tab of its own; it hides all eleven,
            ' leaving only ribbon tabs outside this list.
            Case "Profile"
                showProfile()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                HideRibbonTab("Contact", "Home")

            Case "GovCompositionTab"
                showComposition()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("Composition", True)

            Case "GovAppointmentTab"
                showAppointment()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("Appointment", True)

            Case "GovMeetingTab"
                showMeetings()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Ofsted", "Home")
                ShowRibbonTab("Meeting", True)

            Case "GovOfstedTab"
                showOfsted()
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Meeting", "Home")
                ShowRibbonTab("Ofsted", True)

            ' Any page key not matched above leaves none of the eleven managed ribbon tabs
            ' visible.
            Case Else
                HideRibbonTab("Schedule", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Contact", "Home")
                HideRibbonTab("Appointment", "Home")
                HideRibbonTab("Composition", "Home")
                HideRibbonTab("Meeting", "Home")
                HideRibbonTab("Ofsted", "Home")
        End Select
    End Sub


    ''' <summary>
    ''' Reads the education parameters for the current connection key and hides or relabels optional
    ''' fields before the form is initialised. Each setting is fetched through a fresh
    ''' tblParameterEducation lookup rather than a cached row.
    ''' </summary>
    Private Sub frmSchool_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea Then
            lblGeographicalArea.Visible = False
            cbxArea.Visible = False
        Else
            ' The "Ward" label applies only when areas are in use, because otherwise the label has
            ' just been hidden.
            If CoreV4.Common.Product.ProductID = CoreV4.TortenixProductID.SSP Then
                lblGeographicalArea.Text = "Ward"
            End If
        End If
        ' For the SSP product, the sector label becomes "Borough" and UseDepartment is not
        ' consulted. The department controls therefore stay visible for SSP even when departments
        ' are switched off.
        If CoreV4.Common.Product.ProductID = CoreV4.TortenixProductID.SSP Then
            lblBusinessSector.Text = "Borough"
        Else
            If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment Then
                lblBusinessSector.Visible = False
                cbxDepartment.Visible = False
            End If
        End If

        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFunding Then
            lblFunding.Visible = False
            cbxFunding.Visible = False
        End If

        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseAllocHour Then
            chkAllocatedHoursPlan.Visible = False
        End If

        ' An empty parameter text keeps the designer label. A non-empty one replaces it with a
        ' colon appended; for example, "Head" becomes "Head:". The same rule applies to the
        ' secondary and third contact labels below.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).SchoolPrimaryContactText <> "" Then
            lblPrimaryContact.Text = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).SchoolPrimaryContactText & ":"
        End If

        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).SchoolSecondaryContactText <> "" Then
            lblSecondaryContact.Text = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).SchoolSecondaryContactText & ":"
        End If

        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).SchoolThirdContactText <> "" Then
            lblThirdContact.Text = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).SchoolThirdContactText & ":"
        End If

        ' DataSource is accessed late-bound. Provision type is hidden only when exactly one entry
        ' exists, so a list with zero or several entries still shows the field.
        If cbxProvisionType.DataSource.count = 1 Then
            cbxProvisionType.Visible = False
            lblProvisionType.Visible = False
        End If

        InitialiseFunction()

        ' This assignment comes after InitialiseFunction, so whatever that call left in Modified
        ' is replaced. A form opened from a contact conversion starts as modified, and any other
        ' form starts unmodified.
        Modified = ConvertFromContact
    End Sub

    ''' <summary>
    ''' Has no Handles clause and is meant to be passed as a callback; it runs UpdateOK so a child
    ''' control can trigger a save of this record.
    ''' </summary>
    Private Sub requestSaveCallBack()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' Callback form of the modified flag, for child controls that report changes through a
    ''' delegate rather than an event.
    ''' </summary>
    Private Sub ModifiedCallback()
        Modified = True
    End Sub

    Private Sub TortenixCorrespondence_NoteAddedOrChanged() Handles TortenixCorrespondence.NoteAddedOrChanged
        Modified = True
    End Sub

    ''' <summary>
    ''' Works on the ledger control's own ribbon, not the form's. It makes that control's "Ledger"
    ''' tab visible and selects it, which requires a tab with that key to exist there.
    ''' </summary>
    Private Sub ShowLedgerReadOnly()
        Me.TortenixLedger.tbManager.Ribbon.Tabs("Ledger").Visible = True
        Me.TortenixLedger.tbManager.Ribbon.SelectedTab = Me.TortenixLedger.tbManager.Ribbon.Tabs("Ledger")
    End Sub

    ''' <summary>
    ''' Not wired by a Handles clause. When attached, a non-numeric entry cancels validation and
    ''' keeps focus in the box. IsNumeric returns False for an empty string, so a blank count also
    ''' blocks leaving. It accepts values such as "-2.5", so whole numbers are not enforced.
    ''' </summary>
    Private Sub txtPupilCount_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Not IsNumeric(txtPupilCount.Text) Then
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Routes change events from fields and child controls to FormDataChanged. The lambdas discard
    ''' the event arguments. Calling this more than once attaches duplicate handlers, after which
    ''' each edit calls FormDataChanged once per attachment.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler txtDFENumber.TextChanged, Sub() FormDataChanged()
        AddHandler txtEmailAddress.TextChanged, Sub() FormDataChanged()
        AddHandler txtFaxNo.TextChanged, Sub() FormDataChanged()
        AddHandler txtTelNo.TextChanged, Sub() FormDataChanged()
        AddHandler txtAccountNo.TextChanged, Sub() FormDataChanged()
        AddHandler txtFinancialCode.TextChanged, Sub() FormDataChanged()
        AddHandler TortenixRichTextEditor1.TextChanged, Sub() FormDataChanged()
        AddHandler txtPupilCount.TextChanged, Sub() FormDataChanged()

        AddHandler txtSchoolName.TextChanged, Sub() FormDataChanged()
        AddHandler cbxArea.ValueChanged, Sub() FormDataChanged()
        AddHandler cbxFunding.ValueChanged, Sub() FormDataChanged()
        AddHandler cbxSchoolType.ValueChanged, Sub() FormDataChanged()
        AddHandler cbxDepartment.ValueChanged, Sub() FormDataChanged()
        AddHandler cbxProvisionType.ValueChanged, Sub() FormDataChanged()
        AddHandler cboAllocatedHoursPlan.ValueChanged, Sub() FormDataChanged()

        AddHandler txtAllocatedHours.TextChanged, Sub() FormDataChanged()
        AddHandler chkAllocatedHoursPlan.CheckedChanged, Sub() FormDataChanged()

        AddHandler rdoInternal.CheckedChanged, Sub() FormDataChanged()
        AddHandler rdoInvoiced.CheckedChanged, Sub() FormDataChanged()

        ' The address control reports through both Modified and TextChanged, so one address edit
        ' can call FormDataChanged twice.
        AddHandler txtAddress.Modified, Sub() FormDataChanged()
        AddHandler txtAddress.TextChanged, Sub() FormDataChanged()
        AddHandler txtWebSiteURL.TextChanged, Sub() FormDataChanged()

        ' BillingAdjustmentsChanged is also handled by TortenixDebtorBillingAdjustments_Modified,
        ' so both run for the same event.
        AddHandler TortenixDebtorBillingAdjustment1.BillingAdjustmentsChanged, Sub() FormDataChanged()
        AddHandler TortenixResourceHireLoan1.HireLoanChanged, Sub() FormDataChanged()
        ' These four use AddressOf instead of a lambda. They rely on VB's relaxed delegate
        ' conversion to match whatever signature each event declares.
        AddHandler TortenixGovAppointment1.AppointmentChanged, AddressOf FormDataChanged
        AddHandler TortenixGovComposition1.CompositionChanged, AddressOf FormDataChanged
        AddHandler TortenixGovMeeting1.GovMeetingChanged, AddressOf FormDataChanged
        AddHandler TortenixOfstedInspection1.OfstedInspectionChanged, AddressOf FormDataChanged

        AddHandler cbxProspectus.ValueChanged, Sub() FormDataChanged()
        AddHandler dtpSLAAgreed.ValueChanged, Sub() FormDataChanged()
        AddHandler TortenixAddressInvoice.Modified, Sub() FormDataChanged()
        AddHandler txtInvoiceEmail.TextChanged, Sub() FormDataChanged()
        AddHandler txtInvoiceTelNo.TextChanged, Sub() FormDataChanged()
        AddHandler txtInvoiceFaxNo.TextChanged, Sub() FormDataChanged()
        AddHandler chkUseDifferentInvoiceDetails.CheckedChanged, Sub() FormDataChanged()

    End Sub

    ''' <summary>
    ''' Refuses to tick the prospectus option when the prospectus list has no rows. Resetting
    ''' Checked to False raises this handler again. That nested run hides the list and sets
    ''' Modified, so a rejected tick still leaves the record flagged as modified.
    ''' </summary>
    Private Sub chkProspectus_CheckedChanged() Handles chkProspectus.CheckedChanged

        If cbxProspectus.Rows.Count = 0 AndAlso chkProspectus.Checked = True Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please define at least one Prospectus", "Check School")
            chkProspectus.Checked = False
            Exit Sub
        End If

        ' The prospectus list is visible exactly while the checkbox is ticked. Any successful
        ' toggle counts as an edit.
        cbxProspectus.Visible = chkProspectus.Checked
        Modified = True
    End Sub

    Private Sub TortenixLedger_LedgerChanged() Handles TortenixLedger.LedgerChanged
        Modified = True
    End Sub

    ''' <summary>
    ''' The changed-date range is ignored; any change to non-working time just marks the record
    ''' modified.
    ''' </summary>
    Private Sub TortenixNonWorkingTime_Modified(firstDateChanged As Object, lastDateChanged As Object)
        Modified = True
    End Sub

    Private Sub TortenixSchoolContacts1_Modified()
        Modified = True
    End Sub

    Private Sub TortenixResourceHireDetails1_Modified()
        Modified = True
    End Sub

    Private Sub TortenixDebtorBillingAdjustments_Modified() Handles TortenixDebtorBillingAdjustment1.BillingAdjustmentsChanged
        Modified = True
    End Sub

    Private Sub TortenixUserPublishProfile1_ProfileModified(sender As Object, e As EventArgs) Handles TortenixUserPublishProfile1.ProfileModified
        Modified = True
    End Sub

    ''' <summary>
    ''' "Edit" opens the linked contact for editing when one is set, and listens for its save.
    ''' Otherwise it opens a contact search scoped to this school and listens for the selection.
    ''' "Delete" unlinks the contact but does not delete the contact record. A new form is created
    ''' on each click, so the handlers never accumulate on one instance.
    ''' </summary>
    Private Sub txtPrimaryContact_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtPrimaryContact.EditorButtonClick

        Select Case e.Button.Key
            Case "Edit"
                If tblSchool.PrimaryContactID IsNot Nothing Then
                    Dim contactfrm As New frmCRMContact
                    AddHandler contactfrm.SchoolContactSave, AddressOf Schoolfrm_PrimaryContactUpdated

                    contactfrm.Display(CoreV4.formDisplayType.Edit, tblSchool.PrimaryContactID.Value, "")
                Else
                    Dim Searchfrm As New frmSearch
                    AddHandler Searchfrm.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchCompletePrimaryContact
                    Searchfrm.Display(frmSearch.SearchType.Contact, Me.tblSchool, False)
                End If
            ' The link is cleared without confirmation. DisplayContactNameAndButton refreshes the
            ' text and buttons so the cleared slot no longer shows the old name.
            Case "Delete"
                tblSchool.PrimaryContactID = Nothing
                Modified = True
                DisplayContactNameAndButton()
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the primary contact handler for SecondaryContactID, with callbacks that pass slot 2.
    ''' </summary>
    Private Sub txtSecondaryContact_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtSecondaryContact.EditorButtonClick


        Select Case e.Button.Key
            Case "Edit"
                If tblSchool.SecondaryContactID IsNot Nothing Then
                    Dim contactfrm As New frmCRMContact
                    AddHandler contactfrm.SchoolContactSave, AddressOf Schoolfrm_SecondaryContactUpdated

                    contactfrm.Display(CoreV4.formDisplayType.Edit, tblSchool.SecondaryContactID.Value, "")
                Else
                    Dim Searchfrm As New frmSearch
                    AddHandler Searchfrm.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchCompleteSecondaryContact
                    Searchfrm.Display(frmSearch.SearchType.Contact, Me.tblSchool, False)
                End If
            Case "Delete"
                tblSchool.SecondaryContactID = Nothing
                Modified = True
                DisplayContactNameAndButton()
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the primary contact handler for ThirdContactID, with callbacks that pass slot 3.
    ''' </summary>
    Private Sub txtThirdContact_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtThirdContact.EditorButtonClick

        Select Case e.Button.Key
            Case "Edit"
                If tblSchool.ThirdContactID IsNot Nothing Then
                    Dim contactfrm As New frmCRMContact
                    AddHandler contactfrm.SchoolContactSave, AddressOf Schoolfrm_ThirdContactUpdated

                    contactfrm.Display(CoreV4.formDisplayType.Edit, tblSchool.ThirdContactID.Value, "")
                Else
                    Dim Searchfrm As New frmSearch
                    AddHandler Searchfrm.ContactSearchCompleted, AddressOf Searchfrm_ContactSearchCompleteThirdContact
                    Searchfrm.Display(frmSearch.SearchType.Contact, Me.tblSchool, False)
                End If
            Case "Delete"
                tblSchool.ThirdContactID = Nothing
                Modified = True
                DisplayContactNameAndButton()
        End Select

    End Sub

    ''' <summary>
    ''' The slot number tells UpdateSchoolWithContact which link to set: 1 primary, 2 secondary, 3
    ''' third. ID.Value throws InvalidOperationException if the lookup carries no ID.
    ''' </summary>
    Private Sub Searchfrm_ContactSearchCompletePrimaryContact(ContactLKObject As Tortenix.DataObject.dtoContactLookup)
        UpdateSchoolWithContact(ContactLKObject.ID.Value, 1)
        Modified = True

    End Sub
    Private Sub Searchfrm_ContactSearchCompleteSecondaryContact(ContactLKObject As Tortenix.DataObject.dtoContactLookup)
        UpdateSchoolWithContact(ContactLKObject.ID.Value, 2)
        Modified = True

    End Sub
    Private Sub Searchfrm_ContactSearchCompleteThirdContact(ContactLKObject As Tortenix.DataObject.dtoContactLookup)
        UpdateSchoolWithContact(ContactLKObject.ID.Value, 3)
        Modified = True

    End Sub

    ''' <summary>
    ''' Runs after an edited contact is saved and re-applies its ContactID to slot 1. Unlike the
    ''' search callbacks, these three do not set Modified here.
    ''' </summary>
    Private Sub Schoolfrm_PrimaryContactUpdated(tblContact As Tortenix.DataObject.Models.tblContact)
        UpdateSchoolWithContact(tblContact.ContactID, 1)
    End Sub
    Private Sub Schoolfrm_SecondaryContactUpdated(tblContact As Tortenix.DataObject.Models.tblContact)
        UpdateSchoolWithContact(tblContact.ContactID, 2)
    End Sub
    Private Sub Schoolfrm_ThirdContactUpdated(tblContact As Tortenix.DataObject.Models.tblContact)
        UpdateSchoolWithContact(tblContact.ContactID, 3)
    End Sub


End Class
