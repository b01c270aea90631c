' Calculates payer billing charges for one selected billing period and then prints a billing
' report of the results. The form works in one of two modes, chosen by optReportType. In
' individual mode ("I") one billing category is picked by radio button. In combined mode ("C") any
' mix of categories is picked by checkbox. DefineReports builds the report and its
' stored-procedure parameters first. BeforeReportProduced then runs CalculateBilling, which calls
' the per-category Calculate functions in a fixed order, gathers their warnings, reports progress
' through the shared step counters, and marks adjustment statuses only when no warning came back.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports System.ComponentModel
Imports System.Threading

Public Class frmCalculatePayerBilling
    Inherits frmPrintBase

    ''' <summary>
    ''' One-based number of the calculation step now running; UpdateProgress shows it as "Step n of
    ''' StepCount".
    ''' </summary>
    Private CurrentStepNo As Integer
    ''' <summary>
    ''' Planned number of steps for the current run, set at the start of CalculateBilling before any
    ''' step runs.
    ''' </summary>
    Private StepCount As Integer
    ''' <summary>
    ''' Set once group membership has been calculated in the current run, so the sponsorship step
    ''' does not call CalculateGroupBilling a second time.
    ''' </summary>
    Private GroupCalculated As Boolean = False

    ''' <summary>
    ''' Loop flag for CalculateTuition's batching; it becomes True once the debtor's remaining
    ''' record list is ten or fewer.
    ''' </summary>
    Private debtorComplete As Boolean

    ''' <summary>
    ''' Holds the records still waiting for the next batch of ten in CalculateTuition; it becomes
    ''' the next tempDebtor when the batch loop goes round again.
    ''' </summary>
    Private tempDebtorStore As dtoDebtorCalculateItem

    ''' <summary>
    ''' Supplies the function key string that the base form reads from m_FunctionKey.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "CalculatePayerBilling"
    End Sub

    ''' <summary>
    ''' Builds the designer controls, then hides the options for any module switched off in the
    ''' education parameters, so those categories cannot be chosen.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' If the school has disabled Subscriptions, hide the Subscription options.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSubscriptions = False Then
            rdoSubscriptions.Visible = False
            chkSubscriptions.Visible = False
            chkIncludeItemsPaidBySubscription.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseResources = False Then
            rdoResourceHire.Visible = False
            chkResourceHire.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSponsors = False Then
            rdoSponserships.Visible = False
            chkSponsorship.Visible = False
        End If

        ' Both group boxes share one position; optReportType_ValueChanged shows only one at a
        ' time, so they never overlap on screen.
        gbxIndividual.Location = gbxCombined.Location

    End Sub

    ''' <summary>
    ''' Validates the selections and replaces the base class's report list with exactly one report.
    ''' In individual mode the report and stored procedure follow the checked radio button. In
    ''' combined mode the "PayerBilling" report gets one include flag per checkbox. Business name
    ''' and billing period fields are added to whichever report was built.
    ''' </summary>
    Protected Overloads Overrides Sub DefineReports()

        ' Reads only the combined-mode checkboxes, so it rejects a run in which none of them is
        ' ticked.
        If chkGroupMembership.Checked = False And chkResourceHire.Checked = False And chkSponsorship.Checked = False And chkSubscriptions.Checked = False And chkSchool.Checked = False And _
            chkCentre.Checked = False And chkEvents.Checked = False Then
            ' This is an incorrect report generation
            CoreFunctions.ShowErrorMessage("Please tick one or more items for calculation.", "Payer Billing")
            Exit Sub
        End If


        ' Adhoc billing applies to tuition items only
        If TortenixBillingType1.BillingPeriodType = "U" Then
            ' For the ad hoc period type "U", a run is allowed only when it bills tuition alone.
            ' In combined mode that means every non-tuition checkbox is clear. In individual mode
            ' it means neither tuition radio button is replaced by another category's button.
            If (optReportType.Value <> "I" AndAlso Not (chkGroupMembership.Checked = False AndAlso chkResourceHire.Checked = False AndAlso chkSponsorship.Checked = False AndAlso chkSubscriptions.Checked = False AndAlso chkEvents.Checked = False)) OrElse (optReportType.Value = "I" AndAlso (rdoGroupMembership.Checked OrElse rdoResourceHire.Checked OrElse rdoSponserships.Checked OrElse rdoSubscriptions.Checked OrElse rdoEvents.Checked)) Then
                ' This is an incorrect report generation
                CoreFunctions.ShowInformation("Adhoc billing is only applicable for Tuition Billing.", "Payer Billing")
                Exit Sub
            End If
        End If

        ' Clears the previous run's report and warnings, so results from an earlier calculation do
        ' not carry over.
        MyBase.Reports.Clear()
        lbWarnings.Visible = False
        lbWarnings.Items.Clear()

        Dim AdhocReport As Report = Nothing

        If optReportType.Value = "I" Then

            If rdoResourceHire.Checked Then

                ' Each individual branch below names its report definition and its rptx_ stored
                ' procedure. Every branch passes the billing period and the include-invoiced flag;
                ' only some also pass activity plan or subscription flags.
                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourceHireBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Resource Hire Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_ResourceHireBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                '*****CR
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)
                '*****CR
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ElseIf rdoGroupMembership.Checked Then

                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "GroupBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Group Membership Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_GroupBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                '*****CR
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)                        '*****CR
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ElseIf rdoSubscriptions.Checked Then

                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SubscriptionBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Subscription Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_SubscriptionBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ElseIf rdoSponserships.Checked Then

                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SponsorBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Sponsorship Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_SponsorBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ElseIf rdoSchoolTuition.Checked Then

                ' School and centre tuition share the TuitionBilling report and procedure; the two
                ' fixed include flags below decide which tuition kind it returns.
                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TuitionBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Tuition Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_TuitionBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@ActivityPlan", TortenixBillingType1.ActivityPlan)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                '*****CR
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)
                '*****CR
                '******CR
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSchoolTuition", True)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeCentreTuition", False)
                '*****CR
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ElseIf rdoCentreTuition.Checked Then

                ' Same report and procedure as the school branch, with the tuition flags swapped.
                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TuitionBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Centre Tuition Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_TuitionBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@ActivityPlan", TortenixBillingType1.ActivityPlan)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                '*****CR
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)
                '******CR
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSchoolTuition", False)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeCentreTuition", True)
                '*****CR
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ElseIf rdoEvents.Checked Then

                AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "EventBilling")
                '**CR
                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Event Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
                AdhocReport.ReportSQLCommand.CommandText = "rptx_EventBilling"
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
                AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)
                AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            End If
        Else
            ' Combined mode always uses a single PayerBilling report; the checkbox values below
            ' become its per-category include parameters.
            AdhocReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayerBilling")
            Dim iActivityPlan As Int16 = 0
            '**CR
            If TortenixBillingType1.BillingPeriodType = "T" Then

                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Payer Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))

            Else

                AdhocReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Payer Billing Report : {0} {1}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.BillingPeriodDsc))

            End If
            '*****CR
            AdhocReport.ReportSQLCommand.CommandText = "rptx_PayerBilling"
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@ActivityPlan", TortenixBillingType1.ActivityPlan)
            ' Only the combined procedure receives the period's end date.
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixBillingType1.BillingPeriodToDate)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
            '*****CR
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)
            '*****CR
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSchoolTuition", chkSchool.Checked)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeCentreTuition", chkCentre.Checked)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeGroupMembership", chkGroupMembership.Checked)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSponorship", chkSponsorship.Checked)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeSubscription", chkSubscriptions.Checked)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeResourceHire", chkResourceHire.Checked)
            AdhocReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeEvents", chkEvents.Checked)
            AdhocReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        End If
        '**CR
        AdhocReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)

        AdhocReport.RunTimeLocalFields.Add("__BillingPeriod", TortenixBillingType1.BillingPeriodDsc)
        '*****CR
        MyBase.Reports.Add(AdhocReport)

    End Sub

    ''' <summary>
    ''' Runs the chosen calculation steps in a fixed order and gathers their warnings. It then
    ''' either shows those warnings and flags the report as in error, or marks the adjustment
    ''' statuses as processed. Step counters are reset here, so progress text always starts fresh
    ''' for each report run.
    ''' </summary>
    Private Sub CalculateBilling(ByVal cancellationToken As CancellationToken, ByVal Report As Report)
        Dim lstWarnings As New List(Of String)
        Dim PayerBillingRules As DataObject.Models.tblParameterFinance = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)


        'Set counting criteria
        StepCount = 0
        GroupCalculated = False

        If PayerBillingRules.UseActivityRateRules Then
            StepCount += 1
        End If
        If optReportType.Value = "I" Then
            StepCount += 1
        Else
            StepCount += 6
        End If


        CurrentStepNo = 0
        ' Now build the billing
        If PayerBillingRules.UseActivityRateRules Then
            CurrentStepNo += 1
            lstWarnings.AddRange(CalculateActivityRateRules)
        End If

        ' Each category step below runs when its radio button is checked in individual mode, or
        ' its checkbox is ticked in combined mode. CurrentStepNo advances only for steps that
        ' actually run.
        If (optReportType.Value = "I" AndAlso rdoSchoolTuition.Checked) OrElse (optReportType.Value = "C" AndAlso chkSchool.Checked) Then
            CurrentStepNo += 1
            ' The two Boolean arguments pass exactly one tuition kind per call, so school and
            ' centre tuition are calculated in separate passes.
            lstWarnings.AddRange(CalculateTuition(PayerBillingRules, True, False))
        End If

        If (optReportType.Value = "I" AndAlso rdoCentreTuition.Checked) OrElse (optReportType.Value = "C" AndAlso chkCentre.Checked) Then
            CurrentStepNo += 1
            lstWarnings.AddRange(CalculateTuition(PayerBillingRules, False, True))
        End If

        If (optReportType.Value = "I" AndAlso rdoGroupMembership.Checked) OrElse (optReportType.Value = "C" AndAlso chkGroupMembership.Checked) Then
            CurrentStepNo += 1
            lstWarnings.AddRange(CalculateGroupBilling())
            ' This flag is reset at the start of each run, so it applies to the current run only.
            GroupCalculated = True
        End If

        ' Do the next 2 steps only if Group membership hasnt been done.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSponsors = True AndAlso ((optReportType.Value = "I" AndAlso rdoSponserships.Checked) OrElse (optReportType.Value = "C" AndAlso chkSponsorship.Checked)) Then
            CurrentStepNo += 1
            If GroupCalculated = False Then
                lstWarnings.AddRange(CalculateGroupBilling())
            End If
        End If

        ' AndAlso binds tighter than OrElse, so the UseSubscriptions test is grouped with the
        ' individual-mode condition only.
        If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseSubscriptions = True AndAlso (optReportType.Value = "I" AndAlso rdoSubscriptions.Checked) OrElse (optReportType.Value = "C" AndAlso chkSubscriptions.Checked)) Then
            CurrentStepNo += 1
            lstWarnings.AddRange(CalculateSubscriptionCharges)
        End If

        If ((optReportType.Value = "I" AndAlso rdoResourceHire.Checked) OrElse (optReportType.Value = "C" AndAlso chkResourceHire.Checked)) Then
            CurrentStepNo += 1
            ' Resource hire is calculated for the whole billing period at once rather than debtor
            ' by debtor.
            lstWarnings.AddRange(CalculateResourceCharges())
        End If

        If ((optReportType.Value = "I" AndAlso rdoEvents.Checked) OrElse (optReportType.Value = "C" AndAlso chkEvents.Checked)) Then
            CurrentStepNo += 1
            lstWarnings.AddRange(CalculateEvents())
        End If

        ' Overall and free charge adjustments apply after every mode except individual resource
        ' hire, and run only after all category steps are done.
        If optReportType.Value = "C" OrElse (optReportType.Value = "I" AndAlso rdoResourceHire.Checked = False) Then
            ' Set the Overall Charge if necessary


            If PayerBillingRules.OverallHighestCharge Then
                StatusText = "Overall Charges can not be set"
                Using dlAdjustmentItemStatus As New DLInvoice(Common.ConnectionKey)
                    If Not dlAdjustmentItemStatus.SetOverallCharge(UpdateContext, TortenixBillingType1.BillingPeriod) Then
                        lstWarnings.Add("Overall Charges can not be set")
                    End If
                End Using
            End If


            ' Set the Free Charge if necessary
            If PayerBillingRules.CentreCharge = "S" Or _
            PayerBillingRules.GroupCharge = "S" Or PayerBillingRules.GroupCharge = "C" Or PayerBillingRules.GroupCharge = "X" Then
                StatusText = "Set Free Charge where relevent"
                Using dlAdjustmentItemStatus As New DLInvoice(Common.ConnectionKey)
                    If Not dlAdjustmentItemStatus.SetFreeCharge(UpdateContext, TortenixBillingType1.BillingPeriod, _
                                                        PayerBillingRules.CentreCharge, PayerBillingRules.GroupCharge) Then
                        lstWarnings.Add("Free Charges can not be set")
                    End If
                End Using
            End If
        End If
        ' Any warning from any step stops the status updates below, so nothing is marked processed
        ' after a run that reported problems.
        If lstWarnings.Count > 0 Then
            For Each tmpString In lstWarnings
                ReportWarning(tmpString)
            Next
            Report.ErrorStatus = True
        Else
            Using dlAdjustmentItemStatus As New DLInvoice(Common.ConnectionKey)
                ' In combined mode all five status codes are updated, whatever boxes were ticked;
                ' in individual mode only the code for the checked category is updated. Events and
                ' sponsorship have no status code here.
                If (optReportType.Value = "I" AndAlso rdoSchoolTuition.Checked) OrElse optReportType.Value = "C" Then
                    dlAdjustmentItemStatus.UpdateAdjustmentStatus(UpdateContext, "PS", TortenixBillingType1.BillingPeriod, Guid.Empty, TortenixBillingType1.ActivityPlan)
                End If
                If (optReportType.Value = "I" AndAlso rdoCentreTuition.Checked) OrElse optReportType.Value = "C" Then
                    dlAdjustmentItemStatus.UpdateAdjustmentStatus(UpdateContext, "PC", TortenixBillingType1.BillingPeriod, Guid.Empty, TortenixBillingType1.ActivityPlan)
                End If
                If (optReportType.Value = "I" AndAlso rdoGroupMembership.Checked) OrElse optReportType.Value = "C" Then
                    dlAdjustmentItemStatus.UpdateAdjustmentStatus(UpdateContext, "PG", TortenixBillingType1.BillingPeriod, Guid.Empty, TortenixBillingType1.ActivityPlan)
                End If
                If (optReportType.Value = "I" AndAlso rdoResourceHire.Checked) OrElse optReportType.Value = "C" Then
                    dlAdjustmentItemStatus.UpdateAdjustmentStatus(UpdateContext, "PH", TortenixBillingType1.BillingPeriod, Guid.Empty, TortenixBillingType1.ActivityPlan)
                End If
                If (optReportType.Value = "I" AndAlso rdoSubscriptions.Checked) OrElse optReportType.Value = "C" Then
                    dlAdjustmentItemStatus.UpdateAdjustmentStatus(UpdateContext, "PSU", TortenixBillingType1.BillingPeriod, Guid.Empty, TortenixBillingType1.ActivityPlan)
                End If
            End Using
        End If
        ' Resets the progress bar once the run is over, whatever its result.
        StatusText = "Calculation Complete"
        setProgressMaximum(100)
        setProgressValue(0)
    End Sub

    ''' <summary>
    ''' Runs the billing calculation synchronously after the base preparation and before the report
    ''' is produced, so the report reads freshly calculated charges.
    ''' </summary>
    Protected Overloads Overrides Sub BeforeReportProduced(ByVal Report As Report)
        MyBase.BeforeReportProduced(Report)

        ' Create report data.

        ' Load calculation and debiting here

        Dim CurrentCalculationTokenSource As New CancellationTokenSource
        Dim ct As CancellationToken = CurrentCalculationTokenSource.Token
        CalculateBilling(ct, Report)

    End Sub

    ''' <summary>
    ''' Builds text such as "Step 2 of 7 - Calculating Events 3/10 Please Wait..." from the shared
    ''' step counters. When there is nothing to count it passes a value of 0 instead of
    ''' NumberCalculated.
    ''' </summary>
    Private Sub UpdateProgress(ByVal StatusText As String, ByVal NumberCalculated As Integer, ByVal TotalToCalculate As Integer)
        Dim ProgressText As String
        ProgressText = String.Format("Step {0} of {1} - {2} {3}/{4} Please Wait...", CurrentStepNo, StepCount, StatusText, NumberCalculated, TotalToCalculate)
        If TotalToCalculate > 0 Then
            SetProgress(NumberCalculated, TotalToCalculate, ProgressText)
        Else
            SetProgress(0, TotalToCalculate, ProgressText)
        End If
    End Sub


    ''' <summary>
    ''' Initialises the base function, then displays the billing type selector that supplies the
    ''' period, plan and type used throughout.
    ''' </summary>
    Private Sub frmCalculateParentalBilling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        TortenixBillingType1.Display()
    End Sub
    ''' <summary>
    ''' Makes the warning list visible on the first warning of a run; DefineReports hides and clears
    ''' it again before the next run.
    ''' </summary>
    Public Sub ReportWarning(ByVal Warning As String)
        If lbWarnings.Visible = False Then
            lbWarnings.Visible = True
        End If
        lbWarnings.Items.Add(Warning)
    End Sub
    ''' <summary>
    ''' Has the same signature as ReportWarning.
    ''' </summary>
    Protected Delegate Sub dReportWarning(ByVal Warning As String)
    ''' <summary>
    ''' Switches which option group is shown; the value of optReportType also decides the report and
    ''' the calculation steps.
    ''' </summary>
    Private Sub optReportType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optReportType.ValueChanged
        If optReportType.Value = "C" Then
            gbxCombined.Visible = True
            gbxIndividual.Visible = False
        Else
            gbxCombined.Visible = False
            gbxIndividual.Visible = True
        End If
    End Sub

#Region "Calculate Documents"

    ''' <summary>
    ''' Gets the subscription debtor list for the period once. It then calculates each debtor in its
    ''' own one-item list, so progress updates after every debtor, and returns all the warnings
    ''' collected.
    ''' </summary>
    Private Function CalculateSubscriptionCharges() As List(Of String)

        Dim QueryID As Guid = Guid.Empty
        Dim lstWarnings As New List(Of String)
        Using dlInvoice As New CalculateCharges(Common.ConnectionKey)
            Dim DebtorList As dtoDebtorCalculateRequest = dlInvoice.GetDebtorCalculationListForSubscriptions(TortenixBillingType1.BillingPeriod, QueryID)
            Dim NumberCalculated As Integer = 0
            Dim TotalToCalculate As Integer = DebtorList.DebtorList.Count
            ' An empty debtor list skips the loop and returns no warnings.
            For Each tempDebtor As dtoDebtorCalculateItem In DebtorList.DebtorList
                Dim tempList As New List(Of dtoDebtorCalculateItem)
                tempList.Add(tempDebtor)
                NumberCalculated += 1
                lstWarnings.AddRange(dlInvoice.CalculateSubscriptionMembershipChargesForDebtors(UpdateContext, TortenixBillingType1.BillingPeriod, tempList))
                UpdateProgress("Calculating Subscription Membership", NumberCalculated, TotalToCalculate)
            Next
        End Using
        Return lstWarnings

    End Function

    ''' <summary>
    ''' Reports a fixed 1 of 1 progress, since the rules are processed in a single call. That call
    ''' appends its warnings straight into the list passed to it.
    ''' </summary>
    Private Function CalculateActivityRateRules() As List(Of String)

        Dim lstWarnings As New List(Of String)
        ' Now do the main processing
        UpdateProgress("Processing Charging Rules", 1, 1)
        Using dlCalcProgram As New ActivityRate(Common.ConnectionKey)
            dlCalcProgram.ProcessActivityRateRules(UpdateContext, TortenixBillingType1.BillingPeriod, lstWarnings)
        End Using
        Return lstWarnings
    End Function

    ''' <summary>
    ''' Gets the tuition debtor list for one tuition kind and returns at once with the query's
    ''' errors if there are any. Otherwise it calculates each debtor's lesson charges in batches of
    ''' at most ten record IDs. After all of a debtor's batches it may set that debtor's highest
    ''' tuition charge.
    ''' </summary>
    Private Function CalculateTuition(ByVal tblParameterFinance As DataObject.Models.tblParameterFinance, ByVal includeSchool As Boolean, ByVal includeCentre As Boolean) As List(Of String)

        Dim QueryID As Guid = Guid.Empty
        Dim lstWarnings As New List(Of String)
        Dim DebtorList As dtoDebtorCalculateRequest
        ' This connection is disposed before processing starts; each batch below opens its own
        ' CalculateCharges instance.
        Using dlInvoice As New CalculateCharges(Common.ConnectionKey)

            DebtorList = dlInvoice.GetDebtorCalculationListForTuition(includeSchool, includeCentre, TortenixBillingType1.BillingPeriodType, TortenixBillingType1.ActivityPlan, TortenixBillingType1.BillingPeriod, QueryID)
        End Using
        lstWarnings.AddRange(DebtorList.ErrorList)
        Dim NumberCalculated As Integer = 0
        ' The total counts record IDs across all debtors, not debtors, because progress advances
        ' by batch size.
        Dim TotalToCalculate As Integer = (From o In DebtorList.DebtorList From RecordID In o.RecordIDList Select RecordID).Count
        If lstWarnings.Count = 0 Then
            For Each tempDebtor As dtoDebtorCalculateItem In DebtorList.DebtorList
                ' The debtor ID is saved now because tempDebtor is replaced by the stored
                ' remainder on each pass through the batch loop.
                Dim tempDebtorID As Guid = tempDebtor.DebtorID
                debtorComplete = False
                While Not debtorComplete
                    ' Splits off the first ten records and keeps the rest in tempDebtorStore. For
                    ' example, 23 records are processed as batches of 10, 10 and 3.
                    ' NumberCalculated then reaches 10, 20 and 23, and the third pass sets
                    ' debtorComplete because only 3 remain.
                    If tempDebtor.RecordIDList.Count > 10 Then
                        tempDebtorStore = New dtoDebtorCalculateItem
                        tempDebtorStore.DebtorID = tempDebtor.DebtorID
                        tempDebtorStore.RecordIDList = tempDebtor.RecordIDList.GetRange(10, tempDebtor.RecordIDList.Count - 10)
                        ' This replaces the list on the item itself, so the DebtorList entry is
                        ' left holding only its first batch.
                        tempDebtor.RecordIDList = tempDebtor.RecordIDList.GetRange(0, 10)
                    Else
                        debtorComplete = True
                    End If

                    Dim tempList As New List(Of dtoDebtorCalculateItem)
                    tempList.Add(tempDebtor)
                    Dim tempListWarnings As New List(Of String)
                    Using calcDl As New CalculateCharges(Common.ConnectionKey)
                        tempListWarnings = New List(Of String)(calcDl.CalculateLessonChargesForDebtors(UpdateContext, tempList))
                    End Using
                    Dim NumberCalculatedTemp As Integer = 0
                    NumberCalculated = NumberCalculated + tempDebtor.RecordIDList.Count
                    NumberCalculatedTemp = NumberCalculated
                    lstWarnings.AddRange(tempListWarnings)
                    ' Calls SetProgress directly, so tuition progress text shows counts but no
                    ' step number.
                    If includeSchool Then
                        SetProgress(NumberCalculatedTemp, TotalToCalculate, String.Format("Calculating School Tuition ({0}/{1})", NumberCalculatedTemp, TotalToCalculate))
                    ElseIf includeCentre Then
                        SetProgress(NumberCalculatedTemp, TotalToCalculate, String.Format("Calculating Centre Tuition ({0}/{1})", NumberCalculatedTemp, TotalToCalculate))
                    End If
                    tempDebtor = tempDebtorStore
                End While
                ' The "H" charge rule for the tuition kind in this pass sets one highest charge
                ' per debtor, once all of that debtor's batches are done.
                If (includeSchool AndAlso tblParameterFinance.SchoolCharge = "H") OrElse (includeCentre AndAlso tblParameterFinance.CentreCharge = "H") Then
                    ' Set the Highest Tuition per debtor.
                    Using dlInvoice As New CalculateCharges(Common.ConnectionKey)
                        Dim ScheduleType As String = ""
                        ' Centre is tested first, but each call from CalculateBilling sets only
                        ' one of the two flags, so the type matches the pass.
                        If includeCentre Then
                            ScheduleType = "C"
                        ElseIf includeSchool Then
                            ScheduleType = "S"
                        End If
                        Dim tempListWarnings As New List(Of String)
                        tempListWarnings = New List(Of String)(dlInvoice.SetHighestTuitionCharge(UpdateContext, TortenixBillingType1.BillingPeriod, tempDebtorID, ScheduleType, Nothing))
                        lstWarnings.AddRange(tempListWarnings)
                    End Using

                End If


            Next
        End If

        Return lstWarnings

    End Function

    ''' <summary>
    ''' Gets the group debtor list for the period and calculates each debtor on its own, updating
    ''' progress after every one. CalculateBilling also uses it for sponsorship, guarded by
    ''' GroupCalculated.
    ''' </summary>
    Private Function CalculateGroupBilling() As List(Of String)
        Dim lstWarnings As New List(Of String)
        ' Now calculate the Group Billing
        Dim DebtorList As dtoDebtorCalculateRequest
        Using dlInvoice As New CalculateCharges(Common.ConnectionKey)

            DebtorList = dlInvoice.GetDebtorCalculationListForGroups(TortenixBillingType1.BillingPeriod, Guid.Empty)
            Dim NumberCalculated As Integer = 0
            Dim TotalToCalculate As Integer = DebtorList.DebtorList.Count
            For Each tempDebtor As dtoDebtorCalculateItem In DebtorList.DebtorList
                Dim tempList As New List(Of dtoDebtorCalculateItem)
                tempList.Add(tempDebtor)
                NumberCalculated += 1
                lstWarnings.AddRange(dlInvoice.CalculateGroupMembershipChargesForDebtors(UpdateContext, TortenixBillingType1.BillingPeriod, tempList))
                UpdateProgress("Calculating Group Membership", NumberCalculated, TotalToCalculate)
            Next
        End Using
        Return lstWarnings
    End Function

    ''' <summary>
    ''' Uses a single period-wide call with no debtor list, so this step reports no per-item
    ''' progress.
    ''' </summary>
    Private Function CalculateResourceCharges() As List(Of String)
        Dim lstWarnings As New List(Of String)

        ' We have no debtor list here.
        ' NEW RESOURCE HIRE PROCEDURE


        Using dlInvoice As New CalculateCharges(Common.ConnectionKey)

            lstWarnings.AddRange(dlInvoice.CalculateResourceChargesNew(TortenixBillingType1.BillingPeriod))
        End Using
        Return lstWarnings

    End Function

    ''' <summary>
    ''' Gets the event debtor list for the period and calculates event charges one debtor at a time,
    ''' updating progress after each and returning the combined warnings.
    ''' </summary>
    Private Function CalculateEvents() As List(Of String)

        Dim lstWarnings As New List(Of String)
        ' Now calculate the Event Billing
        Dim DebtorList As dtoDebtorCalculateRequest
        Using dlInvoice As New CalculateCharges(Common.ConnectionKey)

            DebtorList = dlInvoice.GetDebtorCalculationListForEvents(TortenixBillingType1.BillingPeriod, Guid.Empty)
            Dim NumberCalculated As Integer = 0
            Dim TotalToCalculate As Integer = DebtorList.DebtorList.Count
            For Each tempDebtor As dtoDebtorCalculateItem In DebtorList.DebtorList
                Dim tempList As New List(Of dtoDebtorCalculateItem)
                tempList.Add(tempDebtor)
                NumberCalculated += 1
                lstWarnings.AddRange(dlInvoice.CalculateEventChargesForDebtors(UpdateContext, TortenixBillingType1.BillingPeriod, tempList))
                UpdateProgress("Calculating Events", NumberCalculated, TotalToCalculate)
            Next
        End Using
        Return lstWarnings
    End Function

#End Region

End Class
