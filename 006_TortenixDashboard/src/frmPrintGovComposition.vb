' Builds the governor composition report, optionally filtered to one school. The constructor fills
' the school combo and Load calls InitialiseFunction. DefineReports replaces the Reports contents
' with one stored-procedure report that carries business name and address fields.
Imports Infragistics.Win.UltraWinGrid

Public Class frmPrintGovComposition
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ProntGovComposition"
    End Sub

    Private Sub frmPrintGovComposition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupSchool(cbxSchool)

    End Sub

    Protected Overrides Sub DefineReports()
        Reports.Clear()

        Dim r As New Report(System.Reflection.Assembly.GetExecutingAssembly, "GovComposition")
        If chkSchool.Checked Then
            ' A checked filter with no school chosen still sends Guid.Empty, the same value used
            ' when the filter is off.
            r.ReportSQLCommand.Parameters.AddWithValue("@School", If(cbxSchool.Value, Guid.Empty))
        Else
            r.ReportSQLCommand.Parameters.AddWithValue("@School", Guid.Empty)
        End If
        r.RunTimeLocalFields.Add("__ReportTitle", "Governor Composition")
        r.ReportSQLCommand.CommandText = "rptx_GovComposition"
        r.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        r.RunTimeLocalFields.Add("__ReportBusinessAddress", CoreV4.Common.curConfiguration.GetBusinessAddress())
        r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(r)

    End Sub

    Private Sub chkSchool_click(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        ' The school combo is shown only while the filter is checked.
        cbxSchool.Visible = chkSchool.Checked
    End Sub

    Protected Delegate Sub dReportWarning(Warning As String)
End Class
