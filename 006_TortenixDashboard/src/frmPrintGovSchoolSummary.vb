' Prints the school summary report as at a chosen date, either for one selected school or, when
' the school box is unticked, with a fixed all-zero ID. The constructor fills the school combo and
' sets the date to today. The checkbox decides both whether the combo is shown and whether its
' value is sent. When the form is opened from a record card, a delegate supplies the school and
' the selection is then locked. DefineReports checks the selection, then builds the parameters,
' the business details and the title.
Imports Tortenix.CoreV4
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView

Public Class frmPrintGovSchoolSummary
    Inherits frmPrintBase
    
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GovSchoolSummary"
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Call ComboLookup.LookupSchool(cbxSchool)
        ' Now.Date drops the time part, so the default as-at date is midnight today.
        dtpAsAtDate.Value = Now.Date

    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)
        Dim params = New List(Of Object)()
        ' The delegate gets the function key and an empty list to fill, and its result decides
        ' whether the form opens. The first list item is taken as the school, and the checkbox and
        ' combo are then locked.
        If dGetReportParameters.DynamicInvoke(FunctionKey, params) Then
            MyBase.Show()
            cbxSchool.Value = params(0)
            chkSchool.Checked = True
            cbxSchool.ReadOnly = True
            chkSchool.Enabled = False
        End If
    End Sub

    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
        cbxSchool.Value = dr("SchoolID")
        chkSchool.Checked = True
        Me.ShowDialog()
    End Sub

    Private Sub chkSchool_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSchool.CheckedChanged
        If chkSchool.Checked Then
            cbxSchool.Visible = True
        ElseIf chkSchool.Checked = False Then
            cbxSchool.Visible = False
        End If

    End Sub

    Private Sub frmPrintServiceAdvice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()

    End Sub


    Protected Overrides Sub DefineReports()

        ' If the school box is ticked but no school is chosen, an error is shown and no report is
        ' built on this call.
        If chkSchool.Checked Then
            If cbxSchool.Value Is Nothing Then
                ShowErrorMessage("Please select a school", "Print School Summary")
                Return
            End If
        End If

        Reports.Clear()

        Dim rptSchoolSummary As Report
        rptSchoolSummary = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "GovSchoolSummary")

        rptSchoolSummary.ReportSQLCommand.CommandText = "rptx_GovSchoolSummary"
        rptSchoolSummary.ReportSQLCommand.CommandType = CommandType.StoredProcedure


        If chkSchool.Checked Then
            rptSchoolSummary.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", cbxSchool.Value)
        Else
            ' When the box is unticked, this fixed all-zero GUID string is sent instead of the
            ' combo's value.
            rptSchoolSummary.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", "00000000-0000-0000-0000-000000000000")
        End If
        rptSchoolSummary.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", dtpAsAtDate.Value)

        rptSchoolSummary.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        rptSchoolSummary.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)
        rptSchoolSummary.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Common.curConfiguration.FaxNo)
        rptSchoolSummary.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", Common.curConfiguration.EmailAddress)
        rptSchoolSummary.RunTimeLocalFields.Add("__ReportBusinessTelNo", Common.curConfiguration.TelNo)
        rptSchoolSummary.RunTimeLocalFields.Add("__ReportTitle", "School Summary")

        Me.Reports.Add(rptSchoolSummary)

    End Sub
End Class
