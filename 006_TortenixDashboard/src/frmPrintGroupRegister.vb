''' <summary>
''' Prints the register of one group, or of every group, for a date range.
''' </summary>
Public Class frmPrintGroupRegister
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GroupRegister"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupGroup(cbxGroup)

    End Sub

    Private Sub frmPrintGroupRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' The delegate fills the list with the group ID at index 0; the group is then fixed.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
        Dim Params As New List(Of Object)
        If dGetReportParameters.DynamicInvoke(FunctionKey, Params) Then
            Show()
            cbxGroup.Value = Params(0)
            chkGroup.Checked = True
            cbxGroup.ReadOnly = True
            chkGroup.Enabled = False
        End If
    End Sub

    Private Sub chkGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkGroup.CheckedChanged
        cbxGroup.Visible = chkGroup.Checked
    End Sub

    Protected Overrides Sub DefineReports()

        If chkGroup.Checked AndAlso cbxGroup.Value Is Nothing Then
            ShowErrorMessage("Please select a group", "Print Group Register")
            Return
        ElseIf Not TortenixDateRange1.ValidateDateRange Then
            Return
        End If

        Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "GroupRegister")
        With rpt.ReportSQLCommand
            .Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            .Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
            If chkGroup.Checked Then
                .Parameters.AddWithValue("@GroupID", cbxGroup.Value)
            Else
                .Parameters.AddWithValue("@GroupID", Guid.Empty)
            End If
            .CommandText = "rptx_GroupRegister"
            .CommandType = CommandType.StoredProcedure
        End With

        rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Group Register {0}", TortenixDateRange1.getDateRangeString()))
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(rpt)

    End Sub

End Class
