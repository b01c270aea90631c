' Prepares a school billing report for printing from the choices on this form. The constructor
' hides the billing-source group when the education parameters say resources are not used. The
' Load handler calls InitialiseFunction. DefineReports rebuilds the Reports list with one report,
' using the detail or summary layout depending on the Show Detail box. It passes the billing-type
' control's selections and the option buttons to the rptx_SchoolBilling stored procedure as
' parameters.
Partial Public Class frmPrintSchoolBilling
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintSchoolBilling"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        TortenixBillingType1.Display(False)

        'Set the visibility of Source pick list if no resources are configured for the college
        If ParameterEducation.tblParameterEducation(TORTENIX.CoreV4.Common.ConnectionKey).UseResources = False Then
            ' Hiding the group leaves its option buttons as they were, so whichever source button
            ' is checked still sets the include flags in DefineReports.
            Me.gbxBillingSource.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        Dim intReportIndex As Integer = 0
        ' Clearing first means each call leaves exactly one report in the list rather than adding
        ' to earlier runs.
        Reports.Clear()

        Dim thisReport As Report = Nothing

        If chkShowDetail.Checked Then
            thisReport = New Report(Reflection.Assembly.GetExecutingAssembly, "SchoolBillingDetail")
        Else
            thisReport = New Report(Reflection.Assembly.GetExecutingAssembly, "SchoolBilling")
        End If

        ' The title joins the billing type description, period year and billing period
        ' description, separated by spaces.
        thisReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Billing Report : {0} {1} {2}", TortenixBillingType1.BillingTypeDsc, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
        thisReport.RunTimeLocalFields.Add("__ReportBusinessName", TORTENIX.CoreV4.Common.curConfiguration.BusinessName)

        thisReport.ReportSQLCommand.CommandText = "rptx_SchoolBilling"

        thisReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixBillingType1.AdhocToDate)
        thisReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriodYear", TortenixBillingType1.PeriodYear)
        thisReport.ReportSQLCommand.Parameters.AddWithValue("@BillingType", TortenixBillingType1.BillingType)
        thisReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
        thisReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", Me.chkIncludePrevInv.Checked)
        ' Both "All" and "Tuition" set this flag to True, so choosing "Instrument" sends False
        ' here.
        If rdoIncludeSourceAll.Checked Or rdoIncludeSourceTuition.Checked Then
            thisReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeTuition", True)
        Else
            thisReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeTuition", False)
        End If
        If rdoIncludeSourceAll.Checked Or rdoIncludeSourceInstrument.Checked Then
            thisReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInstrumentHire", True)
        Else
            thisReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeInstrumentHire", False)
        End If

        ' "Both" sends an empty string, "Internal" sends "I", and any other state, including no
        ' button checked, sends "E".
        If rdoBillingMethodBoth.Checked Then
            thisReport.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "")
        Else
            If rdoBillingMethodInternal.Checked Then
                thisReport.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "I")
            Else
                thisReport.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "E")
            End If
        End If
        thisReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(thisReport)
    End Sub

    Private Sub frmPrintSchoolBilling_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub


End Class
