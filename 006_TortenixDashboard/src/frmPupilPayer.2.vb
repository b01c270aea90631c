' This form is a record card for a payer (debtor), set up at construction for either an individual
' or an organisation. The constructor picks the function key, contact type, captions,
' communication menu, remission combos, print items and one ribbon tab per embedded control.
' ToolBarClick then sends ribbon clicks back to those same controls. Populate loads a debtor by
' ID, turns a bare contact into a new debtor, or starts a blank record, then displays it and
' clears the per-tab loaded flags. Create pre-fills a new record's contact fields, the change
' callbacks mark the form modified, and ValidateData hands the record to the Debtor data service.
Imports Tortenix.Dashboard.ComboLookup
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject.Models.ActivityTracker
Imports Tortenix.Models.Choices
Imports Tortenix.DataProxy


Partial Public Class frmPupilPayer
    Inherits frmRecordCardBase

    Dim m_dtoPupilLookuplist As New List(Of dtoPupilLookup)
    Private m_dtoResourceHireLookupList As New List(Of dtoPupilResourceSummary)
    Dim m_tblDebtorRemissionList As New List(Of tblDebtorRemission)
    Dim RemissionsLoaded As Boolean = False
    ''' <summary>
    ''' Set once in the constructor from the education parameter UseDebtorSummary.
    ''' </summary>
    Dim m_DebtorSummary As Boolean = False
    ''' <summary>
    ''' Fixed by the constructor; Populate copies it onto the contact of each blank debtor it
    ''' creates.
    ''' </summary>
    Private m_isIndividual As Boolean = False
    ''' <summary>
    ''' Populate sets LedgerLoaded, AccessDisplayed, CustomerNotesLoaded,
    ''' DebtorBillingAdjustmentsLoaded and PupilTuitionCreditLoaded back to False on every load;
    ''' RemissionsLoaded is not reset there.
    ''' </summary>
    Dim LedgerLoaded As Boolean = False
    Dim CustomerNotesLoaded As Boolean = False
    Dim DebtorBillingAdjustmentsLoaded As Boolean = False
    Dim PupilTuitionCreditLoaded As Boolean = False
    Dim CurPaymentSchedule As Integer = -1
    Dim AccessDisplayed As Boolean = False
    Private WithEvents frmChangeAddress As frmChangeAddress

    Protected Friend Event PayerChangeComplete As PayerChangeCompleteEventHandler

    ''' <summary>
    ''' Always gives the individual key; the organisation key is assigned only inside the
    ''' constructor.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PupilPayerIndividual"
    End Sub

    ''' <summary>
    ''' isIndividual decides the whole layout. True shows the single contact name and the GiftAid
    ''' tab; False shows the organisation contact name, relabels the telephone field and hides the
    ''' mobile fields and GiftAid.
    ''' </summary>
    Public Sub New(isIndividual As Boolean)
        MyBase.New()


        InitializeComponent()

        m_isIndividual = isIndividual
        If isIndividual = True Then
            m_FunctionKey = "PupilPayerIndividual"
            optContactType.Value = "I"
            ' Individuals use a title/first/last name merge template, while organisations use just
            ' {Name}.
            DefineCommunicationAndExtractMenuItems("{Title} {FirstName} {LastName}", "Payers", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblPupilPayer-Individual"))
            Text = "Payers - Individual"
            lblDebtorType.Text = "Payer"
            txtOrgContactName.Visible = False
            txtContactName.Visible = True
            gbxContactDetails.Visible = False
            TabControl1.Tabs("GiftAid").Visible = True


        Else
            m_FunctionKey = "PupilPayerOrganisation"
            optContactType.Value = "O"
            DefineCommunicationAndExtractMenuItems("{Name}", "Organisations", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblPupilPayer-Organisation"))
            Text = "Payers - Organisation"
            lblDebtorType.Text = "Organisation"
            txtOrgContactName.Visible = True
            txtContactName.Visible = False
            lblHomeTelNo.Text = "Office Tel No:"
            lblMobTelNo.Visible = False
            txtMobTelNo.Visible = False
            TabControl1.Tabs("GiftAid").Visible = False


        End If
        'Load Remission Combos
        ComboLookup.LookupRemission(cbxSchool)
        ComboLookup.LookupRemission(cbxCentre)
        ComboLookup.LookupRemission(cbxGroup)
        ComboLookup.LookupRemission(cbxResourceHire)
        ComboLookup.LookupRemission(cbxSubscription)

        AddPrintMenuItem("DebtorStatement", "Print Statement", "Print a Statement", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
        AddPrintMenuItem("PayerConfirmation", "Print Payer Confirmation", "Print Payer Confirmation", "Print", New dgetReportParameters(AddressOf getReportParameters), True)

        AddPrintMenuItem("AccountSummary", "Print Payer Account Summary", "Print Payer Account Summary", "Print", New dgetReportParameters(AddressOf getReportParameters), True)
        ' The debtor account number can be typed in only when the finance parameter
        ' ManualDebtorAccountNo is on; otherwise it stays read-only.
        If ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey).ManualDebtorAccountNo = True Then
            txtDebtorAccountNo.ReadOnly = False
        Else
            txtDebtorAccountNo.ReadOnly = True
        End If
        TabControl1.Tabs("BillingAdjustment").Visible = True

        ' Each embedded control builds its own ribbon tab, and ToolBarClick must offer clicks to
        ' every control given a tab here.
        Dim br As RibbonTab = AddRibbonTab("BillingAdjustment", "Billing Adjustment", False)
        TortenixDebtorBillingAdjustment1.BuildRibbon(br)

        br = AddRibbonTab("Correspondence", "Correspondence", False)
        TortenixCustomerNotes1.BuildRibbon(br)

        br = AddRibbonTab("Notes", "Notes", False)
        txtNotes.BuildRibbon("Notes_", br, New dShowPopupMenu(AddressOf ShowPopupMenu))

        br = AddRibbonTab("Ledger", "Ledger", False)
        TortenixLedger1.BuildRibbon(br)


        br = AddRibbonTab("TuitionCredit", "Tuition Credit", False)
        TortenixTuitionCredits1.BuildRibbon(br)

        br = AddRibbonTab("Summon", "Summons", False)
        TortenixSummons1.BuildRibbon(br)


        br = AddRibbonTab("Access", "Access", False)
        TortenixUserAccess1.BuildRibbon(br)


        br = AddRibbonTab("HireLoan", "Hire Details", False)
        TortenixResourceHireLoan1.BuildRibbon(br, "D")

        ' Only the grid tab is hidden; the Tuition Credit ribbon tab above is still built.
        If ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey).UseTuitionCredit = False Then
            TabControl1.Tabs("TuitionCredit").Visible = False
        End If

        ActiveControl = txtContactName
        m_DebtorSummary = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDebtorSummary

        AddHandlers()
    End Sub

    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        ' The first control that returns True handles the click and the rest are skipped, so this
        ' order decides the outcome if two controls recognise the same tool. False means none of
        ' them handled it.
        If TortenixUserAccess1.RibbonToolClick(e) = True Then Return True
        If TortenixLedger1.RibbonToolClick(e) = True Then Return True
        If TortenixCustomerNotes1.RibbonToolClick(e) Then Return True
        If txtNotes.RibbonToolClick(e) = True Then Return True
        If TortenixDebtorBillingAdjustment1.RibbonToolClick(e) = True Then Return True
        If TortenixTuitionCredits1.RibbonToolClick(e) = True Then Return True
        If TortenixSummons1.RibbonToolClick(e) = True Then Return True
        If TortenixResourceHireLoan1.RibbonToolClick(e) = True Then Return True

        Return False

    End Function

    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As Guid) As Guid
        CurDisplayType = DisplayType
        ' Guid.Empty means a new payer. The contact type option is shown and the name padlock is
        ' fully enabled.
        If ID = Guid.Empty Then
            tblDebtor = New Tortenix.DataObject.Models.tblDebtor
            tblDebtor.tblContactByDebtor.Individual = m_isIndividual
            Exists = False
            optContactType.Visible = True
            lblContactTypeExisting.Visible = False
            ConvertFromContact = False
            PadlockExtender1.SetEnablePadlock(txtContactName, EnableType.Enabled)
        Else
            Try
                SyncLookupView(ID)
                Using ds As New Debtor(CoreV4.Common.ConnectionKey)
                    ' If no debtor has this ID, the ID is treated as a contact. A new debtor is
                    ' wrapped around that contact and ConvertFromContact is set.
                    tblDebtor = ds.GetDebtorWithContact(ID)
                End Using
                If tblDebtor Is Nothing Then
                    tblDebtor = New Tortenix.DataObject.Models.tblDebtor
                    ConvertFromContact = True
                    Using ds1 As New Contact(CoreV4.Common.ConnectionKey)
                        tblDebtor.tblContactByDebtor = ds1.GetContact(ID)
                    End Using

                Else
                    ConvertFromContact = False
                End If

                lblContactTypeExisting.Visible = True
                optContactType.Visible = False
                ' Existing records hide the contact type choice and make the name field
                ' privileged-only.
                PadlockExtender1.SetEnablePadlock(txtContactName, EnableType.Privileged)
                Exists = True
            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Payer")
                Return Guid.Empty
            End Try
        End If


        If tblDebtor Is Nothing Then
            tblDebtor = New Tortenix.DataObject.Models.tblDebtor
            Exists = False
            optContactType.Visible = True
            lblContactTypeExisting.Visible = False
            ConvertFromContact = False
        End If

        ' The returned ID is the debtor's own key. For example, passing a contact ID with no
        ' debtor returns the new debtor object's Debtor value, not the contact ID.
        ID = tblDebtor.Debtor
        RecordCardDTO = tblDebtor
        DisplayData()
        ' Cleared after DisplayData so each tab's data is fetched again for the newly loaded
        ' record.
        LedgerLoaded = False
        AccessDisplayed = False
        CustomerNotesLoaded = False
        DebtorBillingAdjustmentsLoaded = False
        PupilTuitionCreditLoaded = False
        SummonLoaded = False

        ' Set after DisplayData so the freshly loaded record starts unmodified.
        Modified = False


        Return ID
    End Function

    Private Sub requestSaveCallBack()

        ' Callback that runs UpdateOK.
        UpdateOK()


    End Sub

    Private Sub ModifiedCallback()
        Modified = True
    End Sub


    ''' <summary>
    ''' Needs tblDebtor to exist already, for example after Populate with Guid.Empty. The telephone
    ''' number goes to LandLine1 and the mobile to Mobile1.
    ''' </summary>
    Public Sub Create(
         ByVal Title As String,
         ByVal FirstName As String,
         ByVal MiddleName As String,
         ByVal LastName As String,
         ByVal AddressLine1 As String,
         ByVal AddressLine2 As String,
         ByVal Town As String,
         ByVal County As String,
         ByVal Country As String,
         ByVal PostCode As String,
         ByVal TelNo As String,
         ByVal Email As String,
         ByVal Mobile As String)

        CurDisplayType = formDisplayType.AddNew
        With tblDebtor.tblContactByDebtor
            .FirstName = FirstName
            .MiddleName = MiddleName
            .LandLine1 = TelNo
            .AddressLine1 = AddressLine1
            .AddressLine2 = AddressLine2
            .Town = Town
            .County = County
            .PostCode = PostCode
            .Title = Title
            .LastName = LastName
            .Mobile1 = Mobile
            .Email = Email
            .Country = Country
        End With
        DisplayData()
        ' The pre-filled values count as unsaved changes.
        Modified = True
    End Sub

    Private Sub FormChanged()
        Modified = True
    End Sub

    ''' <summary>
    ''' sender.name is late-bound. The Try skips senders without a Name member, so they still mark
    ''' the form modified.
    ''' </summary>
    Private Sub FormDataChanged(sender As Object, e As System.EventArgs)

        If Not sender Is Nothing Then
            Try
                Select Case sender.name
                    ' A change to txtEmail sets both AddressChanged and Modified, while a control
                    ' such as txtNotes sets only Modified.
                    Case "txtAddress", "txtHomeTelNo", "txtMobTelNo", "txtEmail"
                        AddressChanged = True
                End Select
            Catch ex As Exception
                'Skip Unknown Object
            End Try


        End If
        Modified = True
    End Sub

    Private Sub TuitionCreditsChanged()
        Modified = True

    End Sub

    Public Overrides Function ValidateData() As String
        Using Ds As New Debtor(CoreV4.Common.ConnectionKey)
            ' Returns ValidateDebtor's string for the current record, passing whether direct debit
            ' is ticked; the Using block disposes the service afterwards.
            Return Ds.ValidateDebtor(tblDebtor, chkDDEnabled.Checked)
        End Using
    End Function

End Class
