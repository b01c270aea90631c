Imports Tortenix.CoreV4
''' <summary>
''' Prints the tuition requirements (contract summary) of every school or one school between two
''' dates. From the school record card the school is fixed.
''' </summary>
Public Class frmSchoolContractSummary

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SchoolContractSummary"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupSchool(cbxSchool)
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date.AddYears(1)
    End Sub

    ''' <summary>
    ''' The school record card puts the school's ID at index 0.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim Parameters As New List(Of Object)
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, Parameters)) Then
            Me.Show()
            Me.cbxSchool.Value = Parameters(0)
            Me.chkSchool.Checked = True
            Me.cbxSchool.ReadOnly = True
            Me.chkSchool.Enabled = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        If chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a school", "School Tuition Requirements")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolContractSummary")
        lReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", If(chkSchool.Checked, cbxSchool.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value).Date)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_SchoolContractSummary"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Tuition Requirements From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        cbxSchool.Visible = chkSchool.Checked
    End Sub

    Private Sub frmSchoolContractSummary_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
