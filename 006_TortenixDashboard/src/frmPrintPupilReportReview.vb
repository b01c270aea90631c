' Collects a provision period and an optional line-manager filter, then builds one
' stored-procedure report from them. The constructor fills both combos and, if the current user is
' in the line-manager list, ticks the checkbox and preselects that user; DefineReports turns those
' selections into SQL parameters.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel

Public Class frmPrintPupilReportReview

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPupilReportReview"

    End Sub
    Public Sub New()
        InitializeComponent()

        ComboLookup.LookupProvisionPeriod(Me.cbxProvisionPeriod, System.Guid.Empty, 0, True)
        ComboLookup.LookupLineManager(Me.cbxLineManager)

        Dim ltTch As BindingList(Of DataObject.dtoTeacherLookup) = Me.cbxLineManager.DataSource
        ' Ticking the box here also raises CheckedChanged, which shows the combo.
        If ltTch.Any(Function(O) O.ID = Common.CurrenttblUser.UserID) Then
            chkLineManager.Checked = True
            Me.cbxLineManager.Value = Common.CurrenttblUser.UserID
        End If

    End Sub

    Private Sub frmPrintPupilReportReview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()
    End Sub

    Private Sub chkLineManager_CheckedChanged(sender As Object, e As EventArgs) Handles chkLineManager.CheckedChanged
        If chkLineManager.Checked Then
            cbxLineManager.Visible = True
        Else
            cbxLineManager.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first stops repeated calls from stacking duplicate reports.
        Me.Reports.Clear()

        Dim Rpt1 As New Tortenix.Dashboard.Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilReportReview")
        Rpt1.ReportSQLCommand.Parameters.AddWithValue("@ProvisionPeriod", cbxProvisionPeriod.Value)
        ' An unticked box sends Guid.Empty, so any value left in the hidden combo is ignored.
        Rpt1.ReportSQLCommand.Parameters.AddWithValue("@LineManager", IIf(chkLineManager.Checked, cbxLineManager.Value, Guid.Empty))

        Rpt1.ReportSQLCommand.CommandText = "rptx_PupilReportReview"
        Rpt1.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Rpt1.RunTimeLocalFields.Add("__BusinessName", Common.curConfiguration.BusinessName)
        Me.Reports.Add(Rpt1)

    End Sub
End Class
