''' <summary>
''' Prints the payer billing report for a billing period, on the procedure that the payer billing
''' calculation also prints with, without running the calculation.
''' </summary>
Public Class frmPrintPayerBilling
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPayerBilling"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TortenixBillingType1.Display()

    End Sub

    Private Sub frmPrintPayerBilling_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Protected Overrides Sub DefineReports()

        If TortenixBillingType1.BillingPeriod = Guid.Empty Then
            ShowErrorMessage("Please select a billing period", "Print Payer Billing")
            Return
        End If

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayerBilling")
        If TortenixBillingType1.BillingPeriodType = "T" Then
            rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Payer Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
        Else
            rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Payer Billing Report : {0} {1}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.BillingPeriodDsc))
        End If

        With rpt.ReportSQLCommand
            .CommandText = "rptx_PayerBilling"
            .Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
            .Parameters.AddWithValue("@ActivityPlan", TortenixBillingType1.ActivityPlan)
            .Parameters.AddWithValue("@ToDate", TortenixBillingType1.BillingPeriodToDate)
            .Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
            .Parameters.AddWithValue("@IncludeSubscriptionPaidItems", chkIncludeItemsPaidBySubscription.Checked)
            .Parameters.AddWithValue("@IncludeSchoolTuition", chkSchool.Checked)
            .Parameters.AddWithValue("@IncludeCentreTuition", chkCentre.Checked)
            .Parameters.AddWithValue("@IncludeGroupMembership", chkGroupMembership.Checked)
            .Parameters.AddWithValue("@IncludeSponorship", chkSponsorship.Checked)
            .Parameters.AddWithValue("@IncludeSubscription", chkSubscriptions.Checked)
            .Parameters.AddWithValue("@IncludeResourceHire", chkResourceHire.Checked)
            .Parameters.AddWithValue("@IncludeEvents", chkEvents.Checked)
            .CommandType = CommandType.StoredProcedure
        End With

        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        rpt.RunTimeLocalFields.Add("__BillingPeriod", TortenixBillingType1.BillingPeriodDsc)

        Reports.Add(rpt)

    End Sub

End Class
