' Drives the tabbed payer record card: selecting a tab loads that page's data on its first visit
' and swaps the ribbon tabs to match, while detail and remission controls are kept consistent and
' edits are routed to the Modified flag. Per-page Boolean flags such as RemissionsLoaded,
' LedgerLoaded and ProfileLoaded are the shared state that stops a page from being reloaded and
' its unsaved edits overwritten. tblDebtor must be set before a loader runs, because most of them
' read the debtor from it. AddHandlers wires the editable controls to FormDataChanged, so values
' pushed into controls after it runs, such as by LoadRemissions or the duplicate button, also mark
' the form changed. getReportParameters supplies report arguments from the current record, and
' grid double-clicks open the linked pupil or resource form.
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4.Data
Imports Tortenix.CoreV4.Common


Partial Public Class frmPupilPayer
    Inherits frmRecordCardBase

#Region "Form Methods"

#Region "Events"
    Private Sub txtBusinessNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBusinessNo.Validating
        ' Cancelling the Validating event keeps focus in the business number box until
        ' CoreFunctions.ValidBusNoCheck accepts the text, so the user cannot leave the field while
        ' the check rejects it.
        If Not CoreFunctions.ValidBusNoCheck(txtBusinessNo.Text) Then
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "Tab Control"
    Private Sub TabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabControl1.SelectedTabChanged

        ' Dispatches on the selected tab's Key. Most cases load the page once through a guarded
        ' Load or Show helper, hide the ribbon tabs that belong to other pages, and show this
        ' page's own ribbon tab. Keys must match the tab control's keys exactly; an unmatched key
        ' changes nothing.
        Select Case TabControl1.SelectedTab.Key
            Case "Details"
                ' Details has no ribbon tab of its own, so the page-specific ribbon tabs listed
                ' here are hidden.
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")

                ' On a return to Details after the ledger has been loaded, the payer summary is
                ' pointed at the ledger's current list, so its totals reflect what the ledger tab
                ' now holds. The list and binding source are assigned before StyleLedger and
                ' RefreshLedgerSummary run, so both work on the new data.
                If LedgerLoaded Then
                    If m_DebtorSummary Then
                        TortenixPayerSummary1.m_vwDebtorsLedgerList = TortenixLedger1.vw_LedgerList
                        TortenixPayerSummary1.bsDebtorsLedger.DataSource = TortenixLedger1.vw_LedgerList
                        TortenixPayerSummary1.StyleLedger()
                        TortenixPayerSummary1.RefreshLedgerSummary()
                    End If
                End If

            Case "Remissions"
                ' The load runs before the ribbon changes. RemissionsLoaded guards it, so a
                ' revisit does not reread the data and overwrite edits made on the page.
                LoadRemissions()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Access", "Home")
                HideRibbonTab("Summon", "Home")

            Case "HireLoan"
                ShowHireDetails()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("HireLoan", True)

            Case "Ledger"
                ' Only the first visit displays the ledger; later visits just switch the ribbon
                ' tabs.
                LoadLedger()
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("Ledger", True)

            Case "Notes"
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("Notes", True)

            Case "Correspondence"
                ' The correspondence page is filled by the customer notes control, loaded once.
                LoadCustomerNotes()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("Correspondence", True)

            Case "BillingAdjustment"
                LoadBillingAdjustments()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("BillingAdjustment", True)

            Case "TuitionCredit"
                LoadTuitionCredits()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("TuitionCredit", True)

            Case "Summons"
                ' The page key is "Summons" while the ribbon tab it shows is "Summon"; both
                ' strings are used as written here.
                LoadSummons()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("TuitionCredit", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("Summon", True)


            Case "DirectDebit"
                ' This page loads nothing here; the case only hides the other pages' ribbon tabs.
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("TuitionCredit", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("Access", "Home")
                HideRibbonTab("BillingAdjustment", "Home")

            Case "Profile"
                ' Profile only loads its content; the ribbon tabs are left as they were.
                ShowProfile()

            Case "Hire"
                ' "Hire" uses the same ShowHireDetails loader and the same "HireLoan" ribbon tab
                ' as the HireLoan case, so both keys end up on the same control.
                ShowHireDetails()
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("TuitionCredit", "Home")
                HideRibbonTab("Summon", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Access", "Home")
                ShowRibbonTab("HireLoan", True)

            Case "Access"
                HideRibbonTab("Ledger", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("TuitionCredit", "Home")
                HideRibbonTab("BillingAdjustment", "Home")
                HideRibbonTab("Summon", "Home")
                ShowRibbonTab("Access", True)
                ' AccessDisplayed makes DisplayDetails run only on the first visit, for the
                ' debtor's contact under the Finance product.
                If Not AccessDisplayed Then
                    TortenixUserAccess1.DisplayDetails(TortenixProductID.Finance, tblDebtor.tblContactByDebtor)
                    AccessDisplayed = True
                End If
        End Select
    End Sub

#Region "Individual Tab Loading Sub"
    ''' <summary>
    ''' Reads the debtor's remissions once and fills one group of check box, combo and date picker
    ''' per RemissionType code: S school, C centre, U subscription, R resource hire, G group. Rows
    ''' with any other code are ignored. If two rows share a code, the later row's values stay. A
    ''' type with no row keeps whatever its controls already held.
    ''' </summary>
    Private Sub LoadRemissions()
        If Not RemissionsLoaded Then

            ' The Using block disposes the data object once the list is read; the list itself
            ' stays in the form field m_tblDebtorRemissionList.
            Using _oData As New Debtor(ConnectionKey)
                m_tblDebtorRemissionList = _oData.GetDebtorRemissions(tblDebtor.Debtor)
            End Using

            For Each _tblDebtorRemission As tblDebtorRemission In m_tblDebtorRemissionList
                Select Case _tblDebtorRemission.RemissionType
                    Case "S"
                        ' These assignments raise the controls' changed events. Those events are
                        ' wired to FormDataChanged in AddHandlers, so loading after AddHandlers
                        ' has run also counts as a change.
                        chkSchool.Checked = True
                        cbxSchool.Value = _tblDebtorRemission.Remission
                        dtpSchool.Value = _tblDebtorRemission.RemissionDate

                    Case "C"
                        chkCentre.Checked = True
                        cbxCentre.Value = _tblDebtorRemission.Remission
                        dtpCentre.Value = _tblDebtorRemission.RemissionDate

                    Case "U"
                        chkSubscription.Checked = True
                        cbxSubscription.Value = _tblDebtorRemission.Remission
                        dtpSubscription.Value = _tblDebtorRemission.RemissionDate

                    Case "R"
                        chkResourceHire.Checked = True
                        cbxResourceHire.Value = _tblDebtorRemission.Remission
                        dtpResourceHire.Value = _tblDebtorRemission.RemissionDate

                    Case "G"
                        chkGroup.Checked = True
                        cbxGroup.Value = _tblDebtorRemission.Remission
                        dtpGroup.Value = _tblDebtorRemission.RemissionDate
                End Select
            Next

            ' The flag is set only after the controls are filled, so later visits skip the read.
            RemissionsLoaded = True
        End If
    End Sub

    Private Sub LoadLedger()
        If Not LedgerLoaded Then
            ' Passes the ledger control the function key, debtor, classification, a popup menu
            ' callback, the finance parameter UseDetailedAllocation and the debtor's direct debit
            ' flag.
            TortenixLedger1.Display(m_FunctionKey, _
                                 127, _
                                 tblDebtor.Debtor, _
                                 tblDebtor.Classification, _
                                 New dShowPopupMenu(AddressOf ShowPopupMenu), _
                                 ParameterFinance.tblParameterFinance(ConnectionKey).UseDetailedAllocation, _
                                 tblDebtor.DDEnabled)

            ' LedgerLoaded also gates the summary refresh in the Details case.
            LedgerLoaded = True
        End If
    End Sub

    Private Sub LoadCustomerNotes()
        If Not CustomerNotesLoaded Then

            ' Loaded once per form; the note change event it raises is handled below to set
            ' Modified.
            TortenixCustomerNotes1.Display(m_FunctionKey, _
                                          tblDebtor.Debtor, _
                                          New dShowPopupMenu(AddressOf ShowPopupMenu))

            CustomerNotesLoaded = True
        End If
    End Sub

    Private Sub LoadBillingAdjustments()
        If Not DebtorBillingAdjustmentsLoaded Then
            ' The fourth argument is passed as Nothing. The control's BillingAdjustmentsChanged
            ' event is wired to FormDataChanged in AddHandlers.
            TortenixDebtorBillingAdjustment1.Display(m_FunctionKey, _
                                                    tblDebtor.Debtor, _
                                                    tblDebtor.Classification, _
                                                    Nothing, _
                                                    AddressOf ShowPopupMenu)

            DebtorBillingAdjustmentsLoaded = True
        End If
    End Sub

    Private Sub LoadTuitionCredits()
        If Not PupilTuitionCreditLoaded Then
            ' Only the function key and debtor are needed; changes come back through
            ' TuitionCreditsChanged, which is wired in AddHandlers.
            TortenixTuitionCredits1.Display(m_FunctionKey, _
                                           tblDebtor.Debtor)

            PupilTuitionCreditLoaded = True
        End If
    End Sub

    Private Sub LoadSummons()
        If Not SummonLoaded Then
            ' This loader takes m_Debtor rather than tblDebtor.Debtor, and passes ModifiedCallback
            ' to the summons control as its callback.
            TortenixSummons1.Display(m_FunctionKey, m_Debtor, AddressOf ModifiedCallback)
            SummonLoaded = True
        End If
    End Sub

    Private Sub ShowProfile()
        ' The null check lets this run safely when the profile control is absent; the flag is set
        ' only after a real Display call.
        If Not TortenixUserPublishProfile1 Is Nothing Then
            If Not ProfileLoaded Then
                TortenixUserPublishProfile1.Display(m_FunctionKey, "D", tblDebtor.Debtor)
                ProfileLoaded = True
            End If
        End If
    End Sub

    Private Sub ShowHireDetails()
        ' Uses the same "D" code string as ShowProfile, with the debtor's contact record instead
        ' of the debtor ID.
        If Not TortenixResourceHireLoan1 Is Nothing Then
            If Not ResourceHiresLoaded Then

                TortenixResourceHireLoan1.Display(m_FunctionKey, _
                                                 tblDebtor.tblContactByDebtor, _
                                                 "D")


                ResourceHiresLoaded = True

            End If
        End If
    End Sub

    Private Sub TortenixCustomerNotes1_NoteAddedOrChanged() Handles TortenixCustomerNotes1.NoteAddedOrChanged
        ' Child control change events set Modified directly, rather than going through
        ' FormDataChanged.
        Modified = True
    End Sub

    Private Sub TortenixLedger_LedgerChanged() Handles TortenixLedger1.LedgerChanged
        Modified = True
    End Sub

    Private Sub ctlLgr_LedgerChanged()
        Modified = True
    End Sub

#End Region
#End Region

#Region "Remissions Tab"
    Private Sub btnDuplicateRemission_Click(sender As System.Object, e As System.EventArgs) Handles btnDuplicateRemission.Click
        ' Copies the school remission's checked state, value and date onto the centre, group,
        ' resource hire and subscription rows, so one entry can be applied to all five. Each
        ' assignment fires the change handlers wired in AddHandlers.
        chkCentre.Checked = chkSchool.Checked
        chkGroup.Checked = chkSchool.Checked
        chkResourceHire.Checked = chkSchool.Checked
        chkSubscription.Checked = chkSchool.Checked

        cbxCentre.Value = cbxSchool.Value
        cbxGroup.Value = cbxSchool.Value
        cbxResourceHire.Value = cbxSchool.Value
        cbxSubscription.Value = cbxSchool.Value
        dtpCentre.Value = dtpSchool.Value
        dtpGroup.Value = dtpSchool.Value
        dtpResourceHire.Value = dtpSchool.Value
        dtpSubscription.Value = dtpSchool.Value

    End Sub
#End Region

#Region "Details Tab"
    ''' <summary>
    ''' Handles changes in whether the payer uses direct debit or not.
    ''' </summary>
    Private Sub chkDDEnabled_CheckedChanged(sender As Object, e As EventArgs)
        ' Sets Modified first, then shows or hides every direct debit input and its label to match
        ' the check box. It then refreshes the account labels, because the payer's direct debit
        ' state has changed.
        Modified = True

        txtDDAccountName.Visible = chkDDEnabled.Checked
        txtDDAccountNo.Visible = chkDDEnabled.Checked
        curDDAmount.Visible = chkDDEnabled.Checked
        meDDSortCode.Visible = chkDDEnabled.Checked
        txtDDRef.Visible = chkDDEnabled.Checked

        lblDDAmount.Visible = chkDDEnabled.Checked
        lblDDRef.Visible = chkDDEnabled.Checked
        lblDDSortcode.Visible = chkDDEnabled.Checked
        lblDDAccountNo.Visible = chkDDEnabled.Checked
        lblDDAccountName.Visible = chkDDEnabled.Checked
        lblStartDate.Visible = chkDDEnabled.Checked
        dtpStartDate.Visible = chkDDEnabled.Checked

        '*** Update account labels to reflect change in payer ***
        DisplayAccountLabels()
    End Sub

    Private Sub TortenixUserPublishProfile1_ProfileModified(sender As Object, e As EventArgs) Handles TortenixUserPublishProfile1.ProfileModified
        Modified = True
    End Sub


#End Region

#End Region

#Region "Common Sub & Functions"

#Region "Add Handlers and Changed Events"
    ''' <summary>
    ''' Wires the editable controls so an edit marks the record modified. AddHandler adds a handler
    ''' each time it runs, so calling this method again would register every handler a second time.
    ''' A few controls get dedicated handlers that do extra work before calling FormDataChanged or
    ''' setting Modified.
    ''' </summary>
    Private Sub AddHandlers()
        '*** Add Function to trigger the modified property ***
        AddHandler txtDebtAllowanceNotes.TextChanged, AddressOf FormDataChanged
        AddHandler txtEmail.TextChanged, AddressOf FormDataChanged
        AddHandler txtFaxNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtMobTelNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtHomeTelNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtBusinessNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler cbxGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxResourceHire.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxCentre.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSchool.ValueChanged, AddressOf FormDataChanged
        AddHandler chkDebtAllowance.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkGroup.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkResourceHire.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkCentre.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSchool.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkSubscription.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxSubscription.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpDebtAllowance.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpResourceHire.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpSubscription.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpCentre.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpSchool.ValueChanged, AddressOf FormDataChanged
        ' For the composite address and name controls, both Modified and TextChanged are wired, so
        ' either event reaches FormDataChanged.
        AddHandler txtAddress.Modified, AddressOf FormDataChanged
        AddHandler txtContactName.Modified, AddressOf FormDataChanged
        AddHandler txtAddress.TextChanged, AddressOf FormDataChanged
        AddHandler txtContactName.TextChanged, AddressOf FormDataChanged
        AddHandler chkDebtAllowance.CheckedChanged, AddressOf FormDataChanged
        ' Account status goes to its own handler, which refreshes the account labels and then
        ' calls FormDataChanged.
        AddHandler optAccountStatus.ValueChanged, AddressOf optAccountStatus_ValueChanged
        AddHandler txtDebtorAccountNo.TextChanged, AddressOf FormDataChanged
        AddHandler chkUseRemLet.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkDebtAllowance.CheckedChanged, AddressOf chkDebtAllowance_CheckedChanged
        AddHandler dtpDebtAllowance.ValueChanged, AddressOf FormDataChanged
        AddHandler txtDebtAllowanceNotes.TextChanged, AddressOf FormDataChanged
        AddHandler chkDDEnabled.CheckedChanged, AddressOf chkDDEnabled_CheckedChanged
        AddHandler chkGAEnable.CheckedChanged, AddressOf chkGA_CheckedChanged
        AddHandler txtGAName.Modified, AddressOf FormDataChanged
        AddHandler txtGAAddres.Modified, AddressOf FormDataChanged
        AddHandler optGA1Status.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpGAAppDate.ValueChanged, AddressOf FormDataChanged
        AddHandler dtpStartDate.ValueChanged, AddressOf FormDataChanged
        AddHandler txtDDAccountName.TextChanged, AddressOf FormDataChanged
        AddHandler txtDDAccountNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtDDRef.TextChanged, AddressOf FormDataChanged
        AddHandler meDDSortCode.TextChanged, AddressOf FormDataChanged
        AddHandler curDDAmount.ValueChanged, AddressOf FormDataChanged
        AddHandler txtOrgContactName.TextChanged, AddressOf FormDataChanged
        AddHandler optContactType.ValueChanged, AddressOf FormDataChanged
        ' Child control change events: billing adjustments go straight to FormDataChanged, while
        ' tuition credits and hire loans go to their own handlers.
        AddHandler TortenixDebtorBillingAdjustment1.BillingAdjustmentsChanged, AddressOf FormDataChanged
        AddHandler TortenixTuitionCredits1.TuitionCreditsChanged, AddressOf TuitionCreditsChanged
        AddHandler TortenixResourceHireLoan1.HireLoanChanged, AddressOf FormChanged

    End Sub

#End Region

#Region "Report & Letter Functions"

    ''' <summary>
    ''' Appends the arguments for the named report or letter and returns True when the key is known.
    ''' For any other key it returns False and leaves Arguments unchanged, so a caller can tell the
    ''' key is not handled here. Example: "PayerConfirmation" adds the debtor and then the contact
    ''' name text, so the list gains two items in that order.
    ''' </summary>
    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As List(Of Object)) As Boolean

        Select Case FunctionKey
            Case "PrintInvoices"
                ' Takes the transaction currently selected in the ledger control, not one tied to
                ' the debtor.
                Arguments.Add(TortenixLedger1.GetCurrentTransID)
                Return True

            Case "DebtorStatement"
                Arguments.Add(tblDebtor.Debtor)
                Return True

            Case "PayerConfirmation"
                Arguments.Add(tblDebtor.Debtor)
                Arguments.Add(txtContactName.Text)
                Return True


            Case "AccountSummary"
                Arguments.Add(tblDebtor.Debtor)
                Return True


            Case Else
                Return False

        End Select

    End Function
#End Region

#Region "Details Form Specific FUnctions"
    ''' <summary>
    ''' Switches between individual and organisation naming. "I" enables the structured name control
    ''' and fills it from the contact's title and name parts. Any other value uses the single
    ''' organisation name box. The null checks let the visible controls switch even when no debtor
    ''' is set; the name fields are then left as they were.
    ''' </summary>
    Private Sub optContactType_ValueChanged(sender As System.Object, e As System.EventArgs) Handles optContactType.ValueChanged

        If optContactType.Value = "I" Then
            txtContactName.Individual = True
            If Not tblDebtor Is Nothing Then
                txtContactName.Populate(tblDebtor.tblContactByDebtor.Title, _
                                        tblDebtor.tblContactByDebtor.FirstName, _
                                        tblDebtor.tblContactByDebtor.MiddleName, _
                                        tblDebtor.tblContactByDebtor.LastName)

            End If

            lblDebtorType.Text = "Payer"
            txtContactName.Visible = True
            txtOrgContactName.Visible = False

        Else
            txtContactName.Individual = False
            If Not tblDebtor Is Nothing Then
                txtOrgContactName.Text = tblDebtor.tblContactByDebtor.ContactName

            End If
            lblDebtorType.Text = "Organisation"
            txtContactName.Visible = False
            txtOrgContactName.Visible = True

        End If

    End Sub
    ''' <summary>
    ''' Sets Modified, then shows or hides the GA group box and its fields together.
    ''' </summary>
    Private Sub chkGA_CheckedChanged(sender As Object, e As EventArgs)
        Modified = True
        If chkGAEnable.Checked = True Then
            ' When GA is enabled with an empty name, the payer's current name and address are
            ' copied in as a starting point. Trim means a name of only spaces counts as empty, and
            ' a name already entered is kept.
            If txtGAName.Text.Trim = "" Then
                txtGAName.Populate(txtContactName.Title, txtContactName.FirstName, txtContactName.MiddleName, txtContactName.LastName)
                txtGAAddres.Populate(txtAddress.AddressLine1, txtAddress.AddressLine2, txtAddress.Town, txtAddress.County, txtAddress.Country, txtAddress.PostCode)
            End If

            gbxGA1.Visible = True
            lblGAName.Visible = True
            lblGAAddress.Visible = True
            lblGAStatus.Visible = True
            UltraLabel5.Visible = True
            txtGAName.Visible = True
            txtGAAddres.Visible = True
            optGA1Status.Visible = True
            dtpGAAppDate.Visible = True
        Else
            gbxGA1.Visible = False
            lblGAName.Visible = False
            lblGAAddress.Visible = False
            lblGAStatus.Visible = False
            UltraLabel5.Visible = False
            txtGAName.Visible = False
            txtGAAddres.Visible = False
            optGA1Status.Visible = False
            dtpGAAppDate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Handles requesting an update of debtor classification labels and user changing classification.
    ''' </summary>
    ''' <param name="Sender">object requsting code run.</param>
    ''' <param name="e">EventArgs</param>
    Private Sub optAccountStatus_ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        '*** Update debtor classification labels to current settings ***
        DisplayAccountLabels()
        ' The labels are refreshed before the change is recorded, so they match the new status
        ' before any work in FormDataChanged.
        FormDataChanged(Sender, e)
    End Sub

    ''' <summary>
    ''' Handles requesting update to account labels and changes to classification.
    ''' </summary>
    ''' <param name="Sender">object requesting func to run.</param>
    ''' <param name="e">EventArgs </param>
    Private Sub chkDebtAllowance_CheckedChanged(ByVal Sender As Object, ByVal e As EventArgs)
        '*** Update debtor classification labels to current settings ***
        DisplayAccountLabels()

        ' Same order as the account status handler: labels first, then FormDataChanged.
        FormDataChanged(Sender, e)
    End Sub

#End Region

#End Region

#Region "Grid Events"
    Private Sub dgPupils_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgPupils.DoubleClickRow

        Dim _frm As New frmPupil
        ' Opens the pupil form for the row's "ID" cell, so the grid must have a column with that
        ' key.
        _frm.Display(e.Row.Cells("ID").Value)

    End Sub


    Private Sub dgHire_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)

        Dim _frm As New frmResource

        Using _oData As New Resource(ConnectionKey)
            ' Looks up the resource by the row's SerialNo and RefID cells, then opens the resource
            ' form for the ResourceID found; the data object is disposed after the lookup.
            _frm.Display(_oData.GetResourceByRefID_SerialNo(e.Row.Cells("SerialNo").Value, e.Row.Cells("RefID").Value).ResourceID)
        End Using

    End Sub


#End Region

End Class
