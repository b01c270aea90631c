''' <summary>
''' Prints hire agreements: the one hire passed from a record card, or every hire in a date range
''' whose agreement is not yet printed. Each printed hire is then marked with today's print date.
''' </summary>
Public Class frmPrintHireAgreement
    Inherits frmPrintBase

    Private m_HireID As Guid = Guid.Empty

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "HireAgreement"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtpFrom.Value = Now.Date
        dtpTo.Value = Now.Date

    End Sub

    Private Sub frmPrintHireAgreement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' The delegate fills the list with the hire ID, hire type and hirer name, in that order.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
        Dim Params As New List(Of Object)
        If dGetReportParameters.DynamicInvoke(FunctionKey, Params) Then
            m_HireID = CType(Params(0), Guid)
            lblHirerName.Text = CStr(Params(2))
            lblHirerName.Visible = True
            lblDateRange.Visible = False
            lblTo.Visible = False
            dtpFrom.Visible = False
            dtpTo.Visible = False
            Show()
        End If
    End Sub

    Protected Overrides Sub DefineReports()

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "HireAgreement")
        With rpt.ReportSQLCommand
            .Parameters.AddWithValue("@HireID", m_HireID)
            .Parameters.AddWithValue("@FromDate", CDate(dtpFrom.Value).Date)
            .Parameters.AddWithValue("@ToDate", CDate(dtpTo.Value).Date)
            .CommandText = "rptx_HireAgreement"
            .CommandType = CommandType.StoredProcedure
        End With

        rpt.RunTimeLocalFields.Add("__ReportTitle", "Hire Agreement")
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
        rpt.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)

        Reports.Add(rpt)

    End Sub

    ''' <summary>
    ''' Each row of the first result table is one hire; its print date is set to today.
    ''' </summary>
    Protected Overrides Sub AfterReportProduced(rep As Report)

        Dim HireIds As New List(Of Guid)
        For Each thisRow As DataRow In CType(rep.ReportDataSource, DataSet).Tables(0).Rows
            If Not HireIds.Contains(CType(thisRow("HireID"), Guid)) Then HireIds.Add(CType(thisRow("HireID"), Guid))
        Next

        Using oResourceHireLoan As New ResourceHireLoan(Tortenix.CoreV4.Common.ConnectionKey)
            For Each HireID As Guid In HireIds
                Dim tblResourceHireLoan As DataObject.Models.tblResourceHireLoan = oResourceHireLoan.GetResourceHireLoan(HireID)
                tblResourceHireLoan.DatePrintHireAgreement = Now.Date
                oResourceHireLoan.UpdateResourceHireLoan(UpdateContext, tblResourceHireLoan)
            Next
        End Using

    End Sub

End Class
