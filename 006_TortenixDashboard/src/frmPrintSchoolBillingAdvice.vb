' Defines the form that prints the school billing advice report, turning its on-screen selections
' into a single report definition. The constructor presets the financial controller text from
' finance parameters and hides the billing source group when education parameters turn resources
' off. DefineReports runs again each time it is called, reading the current control values to pick
' the detail or summary layout, build the title, and fill the stored procedure parameters. The
' fourth title option shows a free-text box whose contents become the title.
Imports Tortenix.CoreV4

Public Class frmPrintSchoolBillingAdvice

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintSchoolBillingAdvice"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TortenixBillingType1.Display(False)
        ' Joins title, first name and last name with single spaces. The text box stays editable,
        ' and DefineReports reads it back, so any change the user makes is what prints.
        txtFinancialController.Text = String.Format("{0} {1} {2}", ParameterFinance.tblParameterFinance(Common.ConnectionKey).FinancialControllerTitle, ParameterFinance.tblParameterFinance(Common.ConnectionKey).FinancialControllerFirstName, ParameterFinance.tblParameterFinance(Common.ConnectionKey).FinancialControllerLastName)
        ' Only the group is hidden. Its radio buttons are still read in DefineReports, so their
        ' default state decides the source filters.
        If Not (ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseResources) Then gbxBillingSource.Visible = False

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first stops a repeated run from stacking a second report next to the one added
        ' at the end.
        Reports.Clear()

        Dim Report As Report = Nothing
        Dim FinancialController As String

        If chkShowDetail.Checked Then
            Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolBillingAdviceDetail")
        Else
            Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolBillingAdvice")
        End If

        ' Billing period type "U" always gets the plain title and ignores the period options. For
        ' other types, if none of the four options is checked, no __ReportTitle field is added.
        If TortenixBillingType1.BillingPeriodType = "U" Then
            Report.RunTimeLocalFields.Add("__ReportTitle", "School Billing Advice")
        Else
            If rbPeriodText1.Checked Then _
                Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Billing Advice : {0} to {1}", Format(TortenixBillingType1.BillingPeriodFromDate, "dd-MMM-yyyy"), Format(TortenixBillingType1.BillingPeriodToDate, "dd-MMM-yyyy")))
            If rbPeriodText2.Checked Then _
                Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Billing Advice : Academic Year {0} {1} Term", TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
            If rbPeriodText3.Checked Then _
                Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Billing Advice : {0} {1} Term", TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriodDsc))
            If rbPeriodText4.Checked Then _
                Report.RunTimeLocalFields.Add("__ReportTitle", txtUserSpec.Text)
        End If

        Report.ReportSQLCommand.CommandText = "rptx_SchoolBillingAdvice"

        FinancialController = txtFinancialController.Text

        Report.RunTimeLocalFields.Add("__FinancialController", FinancialController)
        Report.RunTimeLocalFields.Add("__TelNo", curConfiguration.TelNo)
        Report.RunTimeLocalFields.Add("__Email", curConfiguration.EmailAddress)
        Report.RunTimeLocalFields.Add("__FaxNo", curConfiguration.FaxNo)
        Report.RunTimeLocalFields.Add("__BusinessAddressLine1", curConfiguration.AddressLine1)
        Report.RunTimeLocalFields.Add("__BusinessAddressLine2", curConfiguration.AddressLine2)
        Report.RunTimeLocalFields.Add("__BusinessTown", curConfiguration.Town)
        Report.RunTimeLocalFields.Add("__BusinessCounty", curConfiguration.County)
        Report.RunTimeLocalFields.Add("__BusinessPostCode", curConfiguration.PostCode)
        Report.RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)


        Report.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriodYear", TortenixBillingType1.PeriodYear)
        Report.ReportSQLCommand.Parameters.AddWithValue("@BillingType", TortenixBillingType1.BillingType)
        Report.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
        Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)
        ' @ToDate is always sent from AdhocToDate, whatever period type is chosen.
        Report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixBillingType1.AdhocToDate)
        ' "All" turns on both source flags. For example, choosing Instrument sends @IncludeTuition
        ' False and @IncludeResourceHire True.
        If rdoIncludeSourceAll.Checked Or rdoIncludeSourceTuition.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeTuition", True)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeTuition", False)
        End If
        If rdoIncludeSourceAll.Checked Or rdoIncludeSourceInstrument.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeResourceHire", True)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeResourceHire", False)
        End If
        ' "Both" sends an empty string, Internal sends "I", and any other selection falls through
        ' to "E".
        If rdoBillingMethodBoth.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "")
        ElseIf rdoBillingMethodInternal.Checked Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "I")
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "E")
        End If
        ' Parameters are matched by name to the stored procedure, so their names must match the
        ' procedure's.
        Report.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(Report)

    End Sub
    Private Sub frmPrintSchoolBilling_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub rbPeriodText4_CheckedChanged(sender As Object, e As EventArgs) Handles rbPeriodText4.CheckedChanged
        ' The user-specified text box is shown only while this option is selected, because its
        ' text is used as the title only in that case.
        If rbPeriodText4.Checked Then
            txtUserSpec.Visible = True
        Else
            txtUserSpec.Visible = False
        End If
    End Sub
End Class
