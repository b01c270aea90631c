Public Class frmPrintDirectDebitDebtors
  Inherits Tortenix.Dashboard.frmPrintBase
  Protected Overrides Sub SetFunctionKey()
    m_FunctionKey = "PrintDirectDebitDebtors"
  End Sub


#Region " Setup Variables & Procedures "

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

    TortenixBillingType1.Display(False)
  End Sub
#End Region '  Setup Variables & Procedures 

#Region " Define Report "

  Protected Overrides Sub DefineReports()
    ' Clearing first means each run replaces the previously defined report instead of appending a
    ' second copy.
    Reports.Clear()

    Dim mRep As Report
    ' Valid debtors and letters both pass @ShowValidDebtors = 1 and differ only in layout; any
    ' other selection falls through to the invalid debtors layout with the flag set to 0.
    If Me.rdoValidDebtors.Checked = True Then
      mRep = New Report(System.Reflection.Assembly.GetExecutingAssembly, "DirectDebitDebtors")
      mRep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Direct Debit Debtors : {0} {1} {2}", Me.TortenixBillingType1.BillingTypeDsc, Me.TortenixBillingType1.PeriodYear, Me.TortenixBillingType1.BillingPeriodDsc))
      mRep.ReportSQLCommand.Parameters.AddWithValue("@ShowValidDebtors", 1)
    ElseIf Me.rdoLetters.Checked = True Then
      mRep = New Report(System.Reflection.Assembly.GetExecutingAssembly, "DirectDebitLetter")
      mRep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Direct Debit Debtors : {0} {1} {2}", Me.TortenixBillingType1.BillingTypeDsc, Me.TortenixBillingType1.PeriodYear, Me.TortenixBillingType1.BillingPeriodDsc))
      mRep.ReportSQLCommand.Parameters.AddWithValue("@ShowValidDebtors", 1)
    Else
      mRep = New Report(System.Reflection.Assembly.GetExecutingAssembly, "DirectDebitInvalidDebtors")
      mRep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Direct Debit Invalid Debtors : {0} {1} {2}", Me.TortenixBillingType1.BillingTypeDsc, Me.TortenixBillingType1.PeriodYear, Me.TortenixBillingType1.BillingPeriodDsc))
      mRep.ReportSQLCommand.Parameters.AddWithValue("@ShowValidDebtors", 0)
    End If
    mRep.ReportSQLCommand.CommandText = "rptx_DirectDebitDebtors"
    mRep.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", Me.TortenixBillingType1.BillingPeriod)
    mRep.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
    mRep.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
    ' The finance parameter row is looked up twice by the same connection key, and its title and
    ' last name are joined with one space.
    mRep.RunTimeLocalFields.Add("__FinancialController", ParameterFinance.tblParameterFinance(Tortenix.CoreV4.Common.ConnectionKey).FinancialControllerTitle & " " & ParameterFinance.tblParameterFinance(Tortenix.CoreV4.Common.ConnectionKey).FinancialControllerLastName)
    mRep.RunTimeLocalFields.Add("__ReportBusinessTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
    ' This makes CommandText be treated as a procedure name rather than SQL text.
    mRep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
    Reports.Add(mRep)
  End Sub

#End Region

  Private Sub frmPrintSchoolBilling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    InitialiseFunction()
  End Sub
End Class
