Public Class frmPrintDirectDebitListing
  Inherits Tortenix.Dashboard.frmPrintBase
  Private Initialized As Boolean = False

  Protected Overrides Sub SetFunctionKey()
    m_FunctionKey = "DirectDebitListing"
  End Sub
#Region " Setup Variables & Procedures "

  Public Sub New()
    MyBase.new()

    'This call is required by the Windows Form Designer.

    InitializeComponent()

    'Add any initialization after the InitializeComponent() call.
    Me.Initialized = True

  End Sub

#End Region

#Region " Define Report "

  Protected Overrides Sub DefineReports()
    Reports.Clear()

    Dim mRep As New Report(System.Reflection.Assembly.GetExecutingAssembly, "DirectDebitListing")
    ' The clock is read again for the title, so both values come from when the report is defined,
    ' not when the form opened.
    mRep.ReportSQLCommand.Parameters.AddWithValue("@PostDate", Date.Now)
    mRep.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
    mRep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Direct Debit Listing as at {0}", Format(DateTime.Now, "dd-MMM-yyyy")))
    mRep.ReportSQLCommand.CommandText = "rptx_DirectDebitListing"
    mRep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
    Reports.Add(mRep)
  End Sub

#End Region

  Private Sub frmPrintParentalBilling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    InitialiseFunction()
  End Sub
End Class
