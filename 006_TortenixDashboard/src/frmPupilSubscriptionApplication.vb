' Drives a data-entry form that records a pupil's application for a subscription, works out its
' charges, and saves it as a subscription member plus an application record. The constructor fills
' the lookup combos, works out the current academic year and calls NewApplication, which resets
' the working objects and opens a pupil-and-payer search whose SearchCompleted callback fills in
' the pupil and payer details. Control change handlers, wired once by AddHandlers, funnel into
' ValuesChanged, which recomputes the displayed amounts from m_tblSubscriptionMemberBillingPeriod
' unless DoRecalculation is off or m_ReCalculatePending is on. On save, UpdateData builds the
' subscription member and application from the controls, and UpdateOK copies the application's
' values into each billing period and writes both, so UpdateData must run before UpdateOK.
#Region " Imports "

Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Insight
Imports Tortenix.Core
Imports Infragistics.Win.UltraWinGrid
Imports System.Text

#End Region

#Region " Class "
''' <summary>
''' Overrides SetFunctionKey, ClearForm, UpdateData and UpdateOK of frmInputBase.
''' </summary>
Public Class frmPupilSubscriptionApplication
    Inherits frmInputBase

#Region " Enumerations "
    ''' <summary>
    ''' The numbers must match the values of the optPaymentType option set, because its Value is
    ''' cast straight to this enum and also stored as the application's PaymentType; any other value
    ''' matches no case in optPaymentType_ValueChanged.
    ''' </summary>
    Private Enum PaymentType
        Cash = 0
        Cheque = 1
        OnAccount = 5
    End Enum
    Enum PupilSchoolCheck
        NotAtThisSchool = 0
        NotAtAnySchool = 1
        AtThisSchool = 2
    End Enum

    Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum
#End Region

#Region " Constructor "

    ''' <summary>
    ''' Order matters here: the combos are filled before NewApplication runs, because
    ''' DisplayApplication reads cbxSubscription.Value in setActivityRate and the billing period
    ''' combo needs the selected subscription.
    ''' </summary>
    Sub New()

        Me.InitializeComponent()

        Call ComboLookup.LookupSubscription(Me.cbxSubscription)
        Call ComboLookup.LookupRemission(cbxRemission)
        Call ComboLookup.LookupActivityRate(Me.cbxActivityRate, "S", False)
        Call ComboLookup.LookupSponsor(Me.cbxSponsor)

        Dim lstTeacher As New List(Of dtoTeacherLookup)
        m_htTeachers = New Hashtable
        Using objTeacher As New Teacher(CoreV4.Common.ConnectionKey)
            lstTeacher = objTeacher.TeacherLookup(False)
        End Using
        For Each row As dtoTeacherLookup In lstTeacher
            ' Hashtable.Add throws if two teachers share an ID; each value is the teacher's first
            ' and last names joined by a space.
            Call m_htTeachers.Add(row.ID, String.Format("{0} {1}", row.FirstName, row.LastName))
        Next

        Dim sAcademicYear As Int16

        ' The academic year starts in the current calendar year when the current month is on or
        ' after the configured start month, otherwise in the previous year; e.g. start month 9 and
        ' current month 3 give last year, while current month 10 gives this year.
        sAcademicYear = CShort(IIf(Now.Month >= ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, Now.Year, Now.Year - 1))
        m_AcademicYearFromDate = New Date(sAcademicYear, ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, 1)
        ' One year after the first of the start month, minus a day, so the range ends on the last
        ' day of the month before the start month.
        m_AcademicYearToDate = m_AcademicYearFromDate.AddYears(1).AddDays(-1)

        ' Billing periods depend on the selected subscription's BillingType column and the
        ' academic start year, so they are loaded only when a subscription row is selected.
        If Me.cbxSubscription.SelectedRow IsNot Nothing Then
            Call ComboLookup.LookupBillingPeriod(Me.cbxBillingPeriod, CType(Me.cbxSubscription.SelectedRow.Cells("BillingType").Value, Guid), CShort(m_AcademicYearFromDate.Year))
        End If

        ' Defaults to on account; this is set before AddHandlers wires
        ' optPaymentType_ValueChanged, so it does not mark the form modified, and the hidden
        ' cheque and paid fields below match what that handler shows for OnAccount.
        Me.optPaymentType.Value = CInt(PaymentType.OnAccount)

        Me.txtChequeNo.Visible = False

        Me.lblTotalPaid.Visible = False
        Me.txtTotalPaid.Visible = False
        ' The paid amount starts at zero formatted as currency, matching the OnAccount default.
        Me.txtTotalPaid.Text = Format(0, "Currency")

        Call NewApplication()

    End Sub

#End Region

#Region " Private Enumerations "

    Private Delegate Sub dActivityPlanAdded(ByVal ActivityPlan As Integer)
    Private Delegate Sub dSearchComplete(ByVal PupilLKRow As DataRow, ByVal PupilPayerLKRow As DataRow)

#End Region
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "EnterPupilSubscriptionApplication"
    End Sub
#Region " Public Functions "
    ''' <summary>
    ''' Resets the form for a fresh entry: new empty subscription and billing-period objects, a
    ''' display pass with isNewApplication set so all fields are cleared, and a new search window.
    ''' </summary>
    Public Sub NewApplication()
        Me.isNewApplication = True

        Me.StandAloneMode = True

        ' Both branches initialise the same way; only the window title depends on m_CustomerType
        ' being "C".
        If m_CustomerType = "C" Then
            Call InitialiseFunction()
            Me.Text = "Application for Centre Tuition"
        Else
            Call InitialiseFunction()
            Me.Text = "Application for School Tuition"
        End If

        ' Fresh objects keep amounts from an earlier application from carrying over;
        ' DisplayApplication then shows their default amounts.
        Me.m_tblSubscription = New tblSubscription
        Me.m_tblSubscriptionMemberBillingPeriod = New tblSubscriptionMemberBillingPeriod

        Call DisplayApplication()

        ' A new search form is created on each call, and its SearchCompleted event hands the
        ' chosen pupil and payer back to SearchCompleted.
        Me.frmSearch = New frmSearch
        AddHandler Me.frmSearch.SearchCompleted, AddressOf Me.SearchCompleted
        Call Me.frmSearch.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
        ' After the first call this does nothing, because of handlersAdded.
        Call AddHandlers()

    End Sub

    ''' <summary>
    ''' Shows an existing application; with isNewApplication False, DisplayApplication leaves the
    ''' name, address and amount fields as they are.
    ''' </summary>
    Public Overloads Sub Display(ByVal tblSubscriptionApplication As tblSubscriptionApplication, ByVal dModified As [Delegate])
        Me.m_tblSubscriptionApplication = tblSubscriptionApplication
        Me.isNewApplication = False

        Call DisplayApplication()

    End Sub

#End Region

#Region " Private Procedures "

    Private Sub DisplayApplication()
        ' Recalculation is off while controls are set, so change events raised here do not run
        ' ValuesChanged until it is turned back on just before the explicit ValuesChanged call
        ' below.
        Me.DoRecalculation = False
        Me.txtTotalPaid.ReadOnly = False
        Me.optPaymentType.Enabled = True
        Me.txtChequeNo.ReadOnly = False
        Me.txtPayerName.Visible = True
        Me.txtPayerAddress.Visible = True

        Me.txtSubscriptionCost.Visible = True

        Me.chkRemission.Visible = True
        Me.txtRemission.Visible = False
        Me.cbxRemission.Visible = False

        Me.txtTotalTuitionCost.Visible = True
        Me.lblTuitionTotal.Visible = True

        Me.chkReceiptRequired.Visible = True

        ' Finance parameters are reloaded on every display; UpdateData reads the VAT code from
        ' them and UpdateOK reads whether to create an invoice.
        Using New ParameterFinance(CoreV4.Common.ConnectionKey)
            Me.m_tblParameterFinance = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)
        End Using

        Call Me.setActivityRate()

        ' Only a new application clears the pupil and payer text and shows the working billing
        ' period's amounts.
        If Me.isNewApplication Then
            Me.txtPupilName.Text = ""
            Me.txtPupilAddress.Text = ""
            Me.txtPayerName.Text = ""
            Me.txtPayerAddress.Text = ""

            Me.txtSubscriptionCost.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.Charge, "Currency")

            Me.txtMultiDisc.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.MultiMemberDiscount, "Currency")
            Me.txtSiblingDisc.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.SiblingDiscountAmt, "Currency")

            Me.txtPayerRemission.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.PayerRemissionAmt, "Currency")
            Me.txtRemission.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.RemissionAmt, "Currency")
            Me.txtEnrolment.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.EnrolmentFee, "Currency")

            Dim sngTuitionTotal As Double = 0
            With Me.m_tblSubscriptionMemberBillingPeriod
                ' Tuition is the charge less all discounts and remissions, floored at zero; e.g.
                ' charge 100, multi-member 10, sibling 5, payer remission 20 and remission 0 give
                ' 65, and with an enrolment fee of 15 the total cost is 80.
                sngTuitionTotal = CDbl(.Charge - .MultiMemberDiscount - .SiblingDiscountAmt - .PayerRemissionAmt - .RemissionAmt)
                If sngTuitionTotal < 0 Then sngTuitionTotal = 0
            End With
            Me.txtTotalTuitionCost.Text = Format(sngTuitionTotal, "Currency")
            Me.txtTotalCost.Text = Format(sngTuitionTotal + Me.m_tblSubscriptionMemberBillingPeriod.EnrolmentFee, "Currency")
        End If

        ' When AddHandlers has already run, changing chkRemission here raises
        ' chkTuitionRemission_CheckedChanged, which only toggles visibility because
        ' DoRecalculation is still off.
        If Me.m_tblSubscriptionMemberBillingPeriod.Remission Is Nothing Then
            Me.chkRemission.Checked = False
            Me.txtRemission.Text = CType(0, String)
        Else
            Me.chkRemission.Checked = True
            Me.txtRemission.Visible = True
            Me.cbxRemission.Value = Me.m_tblSubscriptionMemberBillingPeriod.Remission
        End If

        Call AddHandlers()

        Me.DoRecalculation = True
        ' Modified is cleared before ValuesChanged, which sets it again whenever a pupil is
        ' already chosen.
        Me.Modified = False

        Call ValuesChanged()

        ' These parameter checks run after ValuesChanged and override the chkRemission visibility
        ' set earlier, hiding all remission controls when remissions are not in use.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseRemissions Then
            Me.chkRemission.Visible = True
            Me.lblPayerRemission.Visible = True
            Me.txtPayerRemissionDsc.Visible = True
            Me.txtPayerRemission.Visible = True
        Else
            Me.chkRemission.Visible = False
            Me.lblPayerRemission.Visible = False
            Me.txtPayerRemissionDsc.Visible = False
            Me.txtPayerRemission.Visible = False
        End If

        ' The sponsor checkbox is shown only when subsidies are in use.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSubsidies Then
            Me.chkSponsor.Visible = True
        Else
            Me.chkSponsor.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' handlersAdded prevents a second subscription, which would make each handler run twice per
    ''' event; the handlers are wired only after the initial values are set, so setup does not fire
    ''' them.
    ''' </summary>
    Private Sub AddHandlers()
        If Not handlersAdded Then
            handlersAdded = True
            AddHandler Me.txtTotalPaid.TextChanged, AddressOf Me.FormDataChanged
            AddHandler Me.txtPaymentNotes.TextChanged, AddressOf Me.FormDataChanged
            AddHandler Me.txtChequeNo.TextChanged, AddressOf Me.FormDataChanged
            AddHandler Me.txtPayerName.TextChanged, AddressOf Me.FormDataChanged
            AddHandler Me.cbxRemission.ValueChanged, AddressOf Me.cbxSubscriptionRemission_ValueChanged
            AddHandler Me.chkRemission.CheckedChanged, AddressOf Me.chkTuitionRemission_CheckedChanged
            AddHandler Me.dtStartDate.ValueChanged, AddressOf Me.dtStartDate_ValueChanged
            AddHandler Me.chkReceiptRequired.CheckedChanged, AddressOf Me.FormDataChanged
            AddHandler Me.cbxSubscription.ValueChanged, AddressOf Me.cbxSubscription_ValueChanged
            AddHandler Me.cbxBillingPeriod.ValueChanged, AddressOf Me.cbxBillingPeriod_ValueChanged
            AddHandler Me.optPaymentType.ValueChanged, AddressOf Me.optPaymentType_ValueChanged
            AddHandler Me.cbxActivityRate.ValueChanged, AddressOf Me.cbxActivityRate_ValueChanged

        End If
    End Sub

    ''' <summary>
    ''' Copies the selected subscription's ActivityRate into cbxActivityRate; cbxSubscription.Value
    ''' is cast to Guid, so a subscription must be selected.
    ''' </summary>
    Private Sub setActivityRate()
        Using objSubscription As New Subscription(CoreV4.Common.ConnectionKey)
            Me.cbxActivityRate.Value = objSubscription.GetSubscription(CType(Me.cbxSubscription.Value, Guid)).ActivityRate
        End Using
    End Sub
    Private Sub cbxActivityRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub
    Private Sub cbxBillingPeriod_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Acts only on a real list item; if the start date lies outside the chosen period's
        ' FromDate to ToDate range, the date moves to the period's FromDate, which in turn raises
        ' dtStartDate_ValueChanged.
        If Me.cbxBillingPeriod.IsItemInList AndAlso Me.cbxBillingPeriod.SelectedRow IsNot Nothing Then
            If Me.dtStartDate.Value < Me.cbxBillingPeriod.SelectedRow.Cells("FromDate").Value OrElse Me.dtStartDate.Value > Me.cbxBillingPeriod.SelectedRow.Cells("ToDate").Value Then
                Me.dtStartDate.Value = Me.cbxBillingPeriod.SelectedRow.Cells("FromDate").Value
            End If
        End If

    End Sub


    Private Sub cbxSubscription_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignores typed text that is not in the list; on a real selection the activity rate is
        ' reloaded for the new subscription before the amounts are recalculated.
        If Me.cbxSubscription.IsItemInList Then
            Dim bAlreadyReCalculating As Boolean = Me.m_ReCalculatePending
            If Not bAlreadyReCalculating Then Me.m_ReCalculatePending = True

            If Not bAlreadyReCalculating Then Me.m_ReCalculatePending = False

            Me.setActivityRate()
            Call ValuesChanged()

        End If
    End Sub

    ''' <summary>
    ''' Opens a payer search; SearchCompleted skips whichever of its two arguments is Nothing, so
    ''' pupil details already shown stay as they are if no pupil comes back.
    ''' </summary>
    Private Sub btnPayer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        Me.frmSearch = New frmSearch
        AddHandler Me.frmSearch.SearchCompleted, AddressOf Me.SearchCompleted
        Call Me.frmSearch.Display(frmSearch.SearchType.PupilPayer, False, False)

    End Sub

    Private Sub btnPupil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        Me.frmSearch = New frmSearch
        AddHandler Me.frmSearch.SearchCompleted, AddressOf Me.SearchCompleted
        Call Me.frmSearch.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)

    End Sub

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' Comparing first means Modified is set only when re-formatting as currency actually changes
    ''' the text.
    ''' </summary>
    Private Sub txtTotalPaid_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalPaid.Validated
        If Me.txtTotalPaid.Text <> Format(Me.txtTotalPaid.Text, "Currency") Then
            Me.txtTotalPaid.Text = Format(Me.txtTotalPaid.Text, "Currency")
            Me.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' ValuesChanged copies cbxRemission.Value into the billing period's Remission when the box is
    ''' checked and clears it when not, so both branches recalculate.
    ''' </summary>
    Private Sub chkTuitionRemission_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkRemission.Checked Then
            Me.cbxRemission.Visible = True
            Me.txtRemission.Visible = True
            Call ValuesChanged()
        Else
            Me.cbxRemission.Visible = False
            Me.txtRemission.Visible = False
            Call ValuesChanged()
        End If
    End Sub

    Private Sub optPaymentType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Cash and cheque show the paid amount, and cheque also clears and shows the cheque
        ' number; on account hides both and resets the paid amount to zero, so UpdateData stores
        ' zero as PaidWithApplication.
        Select Case CType(Me.optPaymentType.Value, PaymentType)
            Case PaymentType.Cash
                Me.txtChequeNo.Visible = False
                Me.lblTotalPaid.Visible = True
                Me.txtTotalPaid.Visible = True
            Case PaymentType.Cheque
                Me.txtChequeNo.Visible = True
                Me.txtChequeNo.Text = ""
                Me.lblTotalPaid.Visible = True
                Me.txtTotalPaid.Visible = True
            Case PaymentType.OnAccount
                Me.txtChequeNo.Visible = False
                Me.lblTotalPaid.Visible = False
                Me.txtTotalPaid.Visible = False
                Me.txtTotalPaid.Text = Format(0, "Currency")
        End Select

        ' Any change, including a value outside the enum, flags the payment type as changed and
        ' the form as modified.
        Me.m_PaymentTypeChanged = True
        Me.Modified = True

    End Sub

    Private Sub cbxSubscriptionRemission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skips recalculation while the combo holds text that is not a list item.
        If Me.cbxRemission.IsItemInList Then Call ValuesChanged()
    End Sub

    Private Sub dtStartDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ReCalculatePending As Boolean = Me.m_ReCalculatePending
        If Not ReCalculatePending Then Me.m_ReCalculatePending = True

        Dim shtYear As Int16
        Dim objSubsequent As Tortenix.DataObject.Models.tblBillingPeriod

        shtYear = CShort(IIf(Me.dtStartDate.Value.Month >= 9, Me.dtStartDate.Value.Year, Me.dtStartDate.Value.Year - 1))

        If Me.m_AcademicYearFromDate <> (New DateTime(shtYear, 9, 1)) Then
            Me.m_AcademicYearFromDate = New DateTime(shtYear, 9, 1)
            Me.m_AcademicYearToDate = New DateTime(shtYear + 1, 8, 31)
        End If

        If ReCalculatePending = False Then Me.m_ReCalculatePending = False

        ' Loads the currently selected billing period; if the new start date lies outside it, the
        ' matching period of the same billing type in the start date's year is found and selected.
        objSubsequent = New Tortenix.DataObject.Models.tblBillingPeriod
        Using objBillingType As New BillingType(CoreV4.Common.ConnectionKey)
            objSubsequent = objBillingType.GetBillingPeriod(CType(Me.cbxBillingPeriod.Value, System.Guid))
        End Using

        If Me.dtStartDate.Value < objSubsequent.FromDate OrElse Me.dtStartDate.Value > objSubsequent.ToDate Then
            Dim lstBillingTypePeriods As New List(Of Tortenix.DataObject.dtoBillingPeriodLookup)
            Using objBillingType As New BillingType(CoreV4.Common.ConnectionKey)
                Dim BillingTypeID As System.Guid
                ' The lookup with Guid.Empty and 0 is searched for the selected period's ID to
                ' learn its BillingType; Single throws if that ID matches no entry or more than
                ' one.
                BillingTypeID = objBillingType.BillingPeriodLookup(Guid.Empty, 0).Single(Function(O As dtoBillingPeriodLookup) O.ID = CType(Me.cbxBillingPeriod.Value, Guid?)).BillingType
                lstBillingTypePeriods = objBillingType.BillingPeriodLookup(BillingTypeID, shtYear)
            End Using
            ' If several periods contain the date the last one wins, and if none does the
            ' selection stays as it was; setting the value raises cbxBillingPeriod_ValueChanged,
            ' which leaves the date alone because it now lies inside the period.
            For Each Per As dtoBillingPeriodLookup In lstBillingTypePeriods
                If Me.dtStartDate.Value >= Per.FromDate AndAlso Me.dtStartDate.Value <= Per.ToDate Then
                    Me.cbxBillingPeriod.Value = Per.ID
                End If
            Next

        End If
        ' Recalculation runs whether or not the period changed.
        Call ValuesChanged()


    End Sub

    Private Sub dtApplicationDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call ValuesChanged()
    End Sub

    ''' <summary>
    ''' Recalculates, then marks the form modified even when ValuesChanged was skipped by its
    ''' guards.
    ''' </summary>
    Private Sub chkSubsidy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call ValuesChanged()
        Me.Modified = True
    End Sub

    Private Sub chkHireSubsidy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call ValuesChanged()
        Me.Modified = True
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Any exception from resetting is reported as False rather than raised.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            Call Me.NewApplication()
            Return True

        Catch
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Builds the subscription member and the application record in memory from the controls; no
    ''' Update method is called here, because UpdateOK does the saving.
    ''' </summary>
    Public Overrides Sub UpdateData()
        Dim sAcademicYear As Int16
        sAcademicYear = 0

        ' Academic year of m_StartDate, which ValuesChanged last set from dtStartDate; e.g. start
        ' month 9 and a start date in month 8 give the previous year.
        If m_StartDate.Month < ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth Then
            sAcademicYear = CShort(m_StartDate.Year - 1)
        Else
            sAcademicYear = CShort(m_StartDate.Year)
        End If
        ' The subscription is reloaded from its ID, and the new member is added to that copy.
        Using objSubscription As New Subscription(CoreV4.Common.ConnectionKey)
            Me.m_tblSubscription = objSubscription.GetSubscription(Me.cbxSubscription.Value)
        End Using
        Dim tblSubscriptionMember As New tblSubscriptionMember
        With tblSubscriptionMember

            Dim BillingPeriodID As System.Guid
            Using objBillingType As BillingType = New BillingType(CoreV4.Common.ConnectionKey)
                ' The selected period's lookup entry supplies its BillingType, held in
                ' BillingPeriodID; one member billing period is then added for every period of
                ' that type in the academic year.
                BillingPeriodID = objBillingType.BillingPeriodLookup(Guid.Empty, 0).Single(Function(O As dtoBillingPeriodLookup) O.ID = CType(Me.cbxBillingPeriod.Value, Guid?)).BillingType
                For Each Per As dtoBillingPeriodLookup In objBillingType.BillingPeriodLookup(BillingPeriodID, sAcademicYear)
                    Dim T As New Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod
                    T.BillingPeriod = Per.ID
                    .tblSubscriptionMemberBillingPeriods.Add(T)

                Next
            End Using

        End With
        Call Me.m_tblSubscription.tblSubscriptionMembers.Add(tblSubscriptionMember)

        Dim IsSubscriptionCreated As Boolean = False
        Me.m_tblSubscriptionApplication = New Tortenix.DataObject.Models.tblSubscriptionApplication
        With Me.m_tblSubscriptionApplication
            .SubscriptionID = Me.cbxSubscription.Value
            .SubscriptionMemberID = Me.m_tblSubscription.tblSubscriptionMembers(0).SubscriptionMemberId
            .BillingPeriodID = Me.cbxBillingPeriod.Value
            ' CType of an empty Nullable(Of Guid) to Guid throws, so a pupil and a payer must have
            ' been chosen through the search first.
            .PupilID = CType(Me.m_PupilId, Guid)
            .DebtorID = CType(Me.m_DebtorId, Guid)
            .ActivityRateID = Me.cbxActivityRate.Value

            ' Remission and sponsor IDs are stored only when their checkboxes are ticked;
            ' otherwise they keep their defaults.
            If Me.chkRemission.Checked Then .RemissionID = Me.cbxRemission.Value
            If Me.chkSponsor.Checked Then .Sponsor = Me.cbxSponsor.Value

            .PayerRemissionID = Me.m_PayerRemissionID
            ' Amounts come from the values shown on the form, as last written by ValuesChanged or
            ' DisplayApplication, not from the working billing period.
            .PayerRemissionAmt = CDec(Me.txtPayerRemission.Value)
            .RemissionAmt = CDec(Me.txtRemission.Value)
            .SiblingDiscountAmt = CDec(Me.txtSiblingDisc.Value)
            .MultiMemberDiscount = CDec(Me.txtMultiDisc.Value)
            .StartDate = Me.dtStartDate.Value
            .Notes = ""
            .EnrolmentFee = CDec(Me.txtEnrolment.Value)
            .GoodsValue = CDec(Me.txtTotalCost.Value)
            .CalculationDsc = ""
            .BillingNarrative = ""
            .PaidWithApplication = CDec(Me.txtTotalPaid.Value)
            .PaymentType = Me.optPaymentType.Value
            .PaymentNotes = Me.txtPaymentNotes.Text
            .ChequeNo = Me.txtChequeNo.Text
            ' The VAT code comes from the finance parameters loaded in DisplayApplication, and its
            ' rate is multiplied by .Charge to give VATValue.
            .VATCode = Me.m_tblParameterFinance.VATCode
            ' Billing starts today; UpdateOK later replaces each billing period's date with that
            ' period's own FromDate.
            .BillingFromDate = Now.Date
            Using objVATCode As New VATCode(CoreV4.Common.ConnectionKey)
                .VATValue = CSng(.Charge) * objVATCode.GetVATCode(.VATCode).VATRate
            End Using
            .LedgerCodeID = Me.m_tblSubscription.LedgerCodeID
            .Department = Me.m_tblSubscription.Department
            .SubscriptionName = Me.m_tblSubscription.Name

        End With

    End Sub

    ''' <summary>
    ''' Saves what UpdateData built; returns False when ValidEntry fails or invoicing reports an
    ''' error, and True otherwise.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        If Me.ValidEntry Then

            ' Member fields come from the application record, and direct debit is always off for
            ' applications entered here.
            With Me.m_tblSubscription.tblSubscriptionMembers(0)
                .PupilID = Me.m_tblSubscriptionApplication.PupilID
                .StartDate = Me.m_tblSubscriptionApplication.StartDate
                .Notes = Me.m_tblSubscriptionApplication.Notes
                .PaidByDirectDebit = False

            End With

            ' Every member billing period gets the same amounts, rates and IDs from the
            ' application; only BillingFromDate differs, because it is reset from each period's
            ' FromDate after the copy.
            For Each Per As Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod In Me.m_tblSubscription.tblSubscriptionMembers(0).tblSubscriptionMemberBillingPeriods
                With Per
                    .ActivityRate = Me.m_tblSubscriptionApplication.ActivityRateID
                    .PayerRemission = Me.m_tblSubscriptionApplication.PayerRemissionID
                    .Remission = Me.m_tblSubscriptionApplication.RemissionID
                    .Charge = Me.m_tblSubscriptionApplication.Charge
                    .PayerRemissionAmt = Me.m_tblSubscriptionApplication.PayerRemissionAmt
                    .RemissionAmt = Me.m_tblSubscriptionApplication.RemissionAmt

                    .SiblingDiscountAmt = Me.m_tblSubscriptionApplication.SiblingDiscountAmt
                    .MultiMemberDiscount = Me.m_tblSubscriptionApplication.MultiMemberDiscount
                    .EnrolmentFee = Me.m_tblSubscriptionApplication.EnrolmentFee
                    .GoodsValue = Me.m_tblSubscriptionApplication.GoodsValue
                    .VATValue = Me.m_tblSubscriptionApplication.VATValue
                    .Status = Me.m_tblSubscriptionApplication.Status
                    .CalculationDsc = Me.m_tblSubscriptionApplication.CalculationDsc
                    .BillingNarrative = Me.m_tblSubscriptionApplication.BillingNarrative
                    .Debtor = Me.m_tblSubscriptionApplication.DebtorID
                    .InvoiceTransID = Me.m_tblSubscriptionApplication.InvoiceTransID
                    .BillingFromDate = Me.m_tblSubscriptionApplication.BillingFromDate

                    'Sponsorship Details
                    .Sponsor = Me.m_tblSubscriptionApplication.Sponsor
                    .SponsorAmt = Me.m_tblSubscriptionApplication.SponsorAmt
                    .SponsorInvoiceTransID = Me.m_tblSubscriptionApplication.SponsorInvoiceTransID


                    Using objBillingType As New BillingType(CoreV4.Common.ConnectionKey)
                        .BillingFromDate = objBillingType.GetBillingPeriod(.BillingPeriod).FromDate
                    End Using
                End With

            Next

            ' The subscription is written before the application, and both go through the same
            ' UpdateContext.
            Using objSubscription As New Subscription(CoreV4.Common.ConnectionKey)
                Call objSubscription.UpdateSubscription(UpdateContext, m_tblSubscription)
                Call objSubscription.UpdateSubscriptionApplication(UpdateContext, Me.m_tblSubscriptionApplication)
            End Using

            If Me.m_tblParameterFinance.CreateInvoiceWithApplication Then
                Using objSubscription As New Subscription(CoreV4.Common.ConnectionKey)
                    ' Invoicing runs only when the finance parameters ask for it; any non-zero
                    ' return shows an error and returns False.
                    If objSubscription.ProcessSubscriptionInvoice(Me.m_tblParameterFinance, Me.m_tblSubscriptionApplication, Me.UpdateContext) <> 0 Then
                        CoreV4.CoreFunctions.ShowErrorMessage("An error occurred when processing the application", "Subscription Application")
                        Return False
                    End If
                End Using

            End If
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region " Search "

    ''' <summary>
    ''' Either argument may be Nothing, and each part updates only the fields it covers;
    ''' recalculation is switched on at the end whatever was chosen.
    ''' </summary>
    Private Sub SearchCompleted(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If PupilLKItem IsNot Nothing Then
            m_PupilId = PupilLKItem.ID
            m_FirstName = PupilLKItem.FirstName
            m_LastName = PupilLKItem.LastName
            ' Mid keeps the first 50 characters of the note.
            Me.txtPaymentNotes.Value = Mid(String.Format("Application for Subscription re: {0} {1}", m_FirstName, m_LastName), 1, 50)
            Me.txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            ' Each non-empty address part is followed by CRLF, so the text ends with a line break,
            ' and empty parts leave no blank line.
            Dim sbPupilAddress As New StringBuilder
            If PupilLKItem.AddressLine1 <> "" Then sbPupilAddress.Append(PupilLKItem.AddressLine1 & vbCrLf)
            If PupilLKItem.AddressLine2 <> "" Then sbPupilAddress.Append(PupilLKItem.AddressLine2 & vbCrLf)
            If PupilLKItem.Town <> "" Then sbPupilAddress.Append(PupilLKItem.Town & vbCrLf)
            If PupilLKItem.County <> "" Then sbPupilAddress.Append(PupilLKItem.County & vbCrLf)
            If PupilLKItem.PostCode <> "" Then sbPupilAddress.Append(PupilLKItem.PostCode & vbCrLf)
            Me.txtPupilAddress.Text = sbPupilAddress.ToString
        End If

        If PupilPayerLKItem IsNot Nothing Then
            m_DebtorId = PupilPayerLKItem.ID

            Dim sbPayerAddress As StringBuilder
            Using objDebtor As New Debtor(CoreV4.Common.ConnectionKey)
                ' The remission fetched with the "U"c argument becomes the payer remission that
                ' UpdateData stores, or Nothing when the debtor has none.
                Dim objDebtorRemission As tblDebtorRemission = objDebtor.GetDebtorRemission(m_DebtorId.Value, "U"c)
                If objDebtorRemission Is Nothing Then
                    m_PayerRemissionID = Nothing
                Else
                    m_PayerRemissionID = objDebtorRemission.Remission
                End If
            End Using

            ' The debtor is also stored on the working billing period, alongside the display
            ' fields.
            Me.m_tblSubscriptionMemberBillingPeriod.Debtor = PupilPayerLKItem.ID.Value
            Me.txtPayerName.Text = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName

            sbPayerAddress = New StringBuilder
            If PupilPayerLKItem.AddressLine1 <> "" Then sbPayerAddress.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
            If PupilPayerLKItem.AddressLine2 <> "" Then sbPayerAddress.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
            If PupilPayerLKItem.Town <> "" Then sbPayerAddress.Append(PupilPayerLKItem.Town & vbCrLf)
            If PupilPayerLKItem.County <> "" Then sbPayerAddress.Append(PupilPayerLKItem.County & vbCrLf)
            If PupilPayerLKItem.PostCode <> "" Then sbPayerAddress.Append(PupilPayerLKItem.PostCode & vbCrLf)
            Me.txtPayerAddress.Text = sbPayerAddress.ToString
        End If

        ' Recalculation is switched on before ValuesChanged so the amounts for the chosen pupil
        ' are shown.
        Me.DoRecalculation = True
        Call ValuesChanged()
        Me.Modified = True
    End Sub

    Private Function ValidEntry() As Boolean
        Return True
    End Function

#End Region

#Region " Initialisations "

    Private AcademicYear As Short
    Private AcademicTerm As Byte

#End Region

#Region " Variables "

    Private m_ActivityPlan As Integer
    Private m_tblActivityPlan As Tortenix.DataObject.Models.tblActivityPlan
    Private m_ActivityPlanChange As Boolean = False
    ''' <summary>
    ''' Start date last copied from dtStartDate by ValuesChanged; UpdateData derives the academic
    ''' year from it.
    ''' </summary>
    Private m_StartDate As Date
    Private m_tblProvisionType As Tortenix.DataObject.Models.tblProvisionType
    ''' <summary>
    ''' While True, ValuesChanged does nothing; handlers keep the incoming value and restore it, so
    ''' a nested handler does not clear a flag an outer caller set.
    ''' </summary>
    Private m_ReCalculatePending As Boolean = False

    ''' <summary>
    ''' Academic-year range worked out in the constructor and moved by dtStartDate_ValueChanged when
    ''' the start date falls in another year.
    ''' </summary>
    Private m_AcademicYearFromDate As Date
    Private m_AcademicYearToDate As Date
#End Region

#Region " Members "
    Private m_htTeachers As Hashtable
    Private m_CustomerType As String = ""
    ''' <summary>
    ''' True for a fresh entry and False after Display; decides whether DisplayApplication clears
    ''' and refills the fields.
    ''' </summary>
    Private isNewApplication As Boolean = False
    Private m_PaymentTypeChanged As Boolean = False

#End Region

#Region " Properties "
    ''' <summary>
    ''' Set by the first AddHandlers call so later calls do not wire the handlers again.
    ''' </summary>
    Dim handlersAdded As Boolean = False

    Private CurrentTermStarts As Date
    Private CurrentTermEnds As Date

    Private NoOfSessions As Integer

    Private m_tblSubscription As Tortenix.DataObject.Models.tblSubscription
    ''' <summary>
    ''' Working billing period whose amounts and discounts ValuesChanged displays; it also receives
    ''' the remission, activity rate, debtor and computed GoodsValue.
    ''' </summary>
    Private m_tblSubscriptionMemberBillingPeriod As Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod
    Private m_tblSubscriptionApplication As Tortenix.DataObject.Models.tblSubscriptionApplication
    ''' <summary>
    ''' Nothing until the search returns a pupil; ValuesChanged does no work while it is Nothing.
    ''' </summary>
    Private m_PupilId As Nullable(Of Guid)
    Private m_DebtorId As Nullable(Of Guid)
    Private m_IvoiceID As Nullable(Of Guid)
    ''' <summary>
    ''' Filled from the payer's debtor remission in SearchCompleted; UpdateData stores it on the
    ''' application.
    ''' </summary>
    Private m_PayerRemissionID As Nullable(Of Guid)
    Private m_tblParameterFinance As tblParameterFinance
    Private m_FirstName As String
    Private m_LastName As String

    Private StandAloneMode As Boolean
    ''' <summary>
    ''' ValuesChanged recalculates only while this is True; DisplayApplication turns it off while it
    ''' sets controls.
    ''' </summary>
    Private DoRecalculation As Boolean
    Private m_ActivityPlanID As Guid
    Private frmSearch As frmSearch
#End Region

#Region " Application Modified Event "

    Public Event ApplicationModified()
#End Region

    ''' <summary>
    ''' Recalculates only when no recalculation is pending, DoRecalculation is on and a pupil is
    ''' chosen; otherwise it returns without touching the form.
    ''' </summary>
    Private Sub ValuesChanged()

        If Not m_ReCalculatePending Then
            If Me.DoRecalculation Then

                If Me.m_PupilId IsNot Nothing Then

                    With Me.m_tblSubscriptionMemberBillingPeriod

                        If Me.chkRemission.Checked Then
                            .Remission = Me.cbxRemission.Value
                        Else
                            .Remission = Nothing
                        End If

                        ' m_StartDate is kept for the academic-year calculation in UpdateData.
                        m_StartDate = Me.dtStartDate.Value


                        .ActivityRate = Me.cbxActivityRate.Value

                        Dim sAcademicYear As Int16
                        Dim objBillingType As tblBillingType
                        sAcademicYear = 0
                        Dim IDBillingType As System.Guid
                        ' Without a selected subscription, the first billing type from the lookup
                        ' is used; indexing (0) throws if the lookup returns nothing.
                        If Me.cbxSubscription.SelectedRow Is Nothing Then
                            Using objBillingTypeN As BillingType = New BillingType(CoreV4.Common.ConnectionKey)
                                IDBillingType = objBillingTypeN.BillingTypeLookup(False, "", False)(0).ID
                            End Using

                        Else
                            IDBillingType = CType(Me.cbxSubscription.SelectedRow.Cells("BillingType").Value, System.Guid)
                        End If

                        objBillingType = New tblBillingType
                        Using objBillingType1 As BillingType = New BillingType(CoreV4.Common.ConnectionKey)
                            objBillingType = objBillingType1.GetBillingType(IDBillingType)
                        End Using

                        If Me.m_StartDate.Month < ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth Then
                            sAcademicYear = CShort(Me.m_StartDate.Year - 1)
                        Else
                            sAcademicYear = CShort(Me.m_StartDate.Year)
                        End If

                        ' Amounts are shown from the working billing period; PayerRemissionAmt
                        ' feeds the total, but its text box is not refreshed here.
                        Me.txtSubscriptionCost.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.Charge, "Currency")
                        Me.txtMultiDisc.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.MultiMemberDiscount, "Currency")
                        Me.txtSiblingDisc.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.SiblingDiscountAmt, "Currency")
                        Me.txtRemission.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.RemissionAmt, "Currency")
                        Me.txtEnrolment.Text = Format(Me.m_tblSubscriptionMemberBillingPeriod.EnrolmentFee, "Currency")

                        Dim sngTuitionTotal As Double = 0

                        With Me.m_tblSubscriptionMemberBillingPeriod
                            ' Same floor-at-zero rule as DisplayApplication; e.g. a charge of 30
                            ' with discounts totalling 50 gives -20, clamped to 0, so GoodsValue
                            ' and the total cost equal the enrolment fee alone.
                            sngTuitionTotal = Convert.ToDouble(.Charge - .MultiMemberDiscount - .SiblingDiscountAmt - .PayerRemissionAmt - .RemissionAmt)
                            If sngTuitionTotal < 0 Then sngTuitionTotal = 0
                            Me.m_tblSubscriptionMemberBillingPeriod.GoodsValue = CType(sngTuitionTotal + Me.m_tblSubscriptionMemberBillingPeriod.EnrolmentFee, Decimal)
                        End With
                        Me.txtTotalTuitionCost.Text = Format(sngTuitionTotal, "Currency")
                        Me.txtTotalCost.Text = Format(sngTuitionTotal + Me.m_tblSubscriptionMemberBillingPeriod.EnrolmentFee, "Currency")
                        ' Any recalculation counts as a change to the form.
                        Me.Modified = True

                    End With
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' UpdateData reads cbxSponsor only when this box is ticked, so the combo is shown only then.
    ''' </summary>
    Private Sub chkSponsor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSponsor.CheckedChanged
        If Me.chkSponsor.Checked Then
            Me.cbxSponsor.Visible = True
        Else
            Me.cbxSponsor.Visible = False
        End If
    End Sub


End Class
#End Region
