' Defines the print job for a report of pupils from a chosen year who have not yet been progressed
' and allocated to the following year. On load, the form fills the year and provision type combos
' and closes itself if no provision types come back. DefineReports loads the chosen provision type
' with its periods and picks two period ids from them. It passes those ids and the notes checkbox
' to one stored-procedure report.
Imports Infragistics.Win.AppStyling
Imports Infragistics.Win.AppStyling.Runtime
Public Class frmPrintUnallocatedPupils
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintUnallocatedPupils"
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Protected Overrides Sub DefineReports()
        Dim FromDate As Date
        Dim PeriodNo As Short = 0
        Dim provisionType As New Tortenix.DataObject.Models.tblProvisionType
        Dim ToProvisionPeriod As Guid = Guid.Empty
        Dim FromProvisionPeriod As Guid = Guid.Empty

        Using PTH As New ProvisionType(Tortenix.CoreV4.Common.ConnectionKey)
            provisionType = PTH.GetProvisionType(CType(cbxProvisionType.Value, Guid))
        End Using
        ' Keeps the highest-numbered period of the selected year as the From period; for example,
        ' periods 1, 2 and 3 in 2023 leave period 3. PeriodNo starts at 0, so a period numbered 0
        ' is never picked.
        For Each Period As Tortenix.DataObject.Models.tblProvisionPeriod In provisionType.tblProvisionPeriods
            If Period.PeriodYear = cbxYear.Value Then
                If Period.PeriodNo > PeriodNo Then
                    FromProvisionPeriod = Period.ProvisionPeriod
                    PeriodNo = Period.PeriodNo
                End If
            ElseIf Period.PeriodYear = cbxYear.Value + 1 Then
                If Period.PeriodNo = 1 Then
                    ToProvisionPeriod = Period.ProvisionPeriod
                    FromDate = Period.FromDate
                End If
            End If
        Next

        ' An unset Guid equals Nothing, so the report stops here before the existing report list
        ' is cleared.
        If ToProvisionPeriod = Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("The selected Provision Type does not have any period defined for " & cbxYear.Value + 1 & " therefore the report can not be run", "List Unallocated Pupils")
            Exit Sub
        End If

        ' Clearing first leaves this report as the only one in the list.
        Me.Reports.Clear()

        Dim oRep As New Report(System.Reflection.Assembly.GetExecutingAssembly, "UnallocatedPupils")
        oRep.RunTimeLocalFields.Add("__ReportTitle", "Pupils from " & cbxYear.Value & " not yet progressed and allocated to " & cbxYear.Value + 1)
        oRep.RunTimeLocalFields.Add("__BusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        oRep.RunTimeLocalFields.Add("__ProvisionTypeDsc", provisionType.ProvisionTypeDsc)
        oRep.ReportSQLCommand.CommandText = "rptx_UnallocatedPupils"
        oRep.ReportSQLCommand.Parameters.AddWithValue("@FromProvisionPeriod", FromProvisionPeriod)
        oRep.ReportSQLCommand.Parameters.AddWithValue("@ToProvisionPeriod", ToProvisionPeriod)
        oRep.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)
        oRep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Me.Reports.Add(oRep)

    End Sub

    Private Sub frmPrintSchoolSchedules_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        ComboLookup.LookupYears(cbxYear)
        ComboLookup.LookupProvisionType(cbxProvisionType, "TA")
        ' With no provision types the report cannot run, so the form closes. With exactly one,
        ' there is no choice to make, so the selector and its label are hidden.
        Dim ProvisionTypeCount = cbxProvisionType.DataSource.count
        If ProvisionTypeCount = 0 Then
            CoreV4.CoreFunctions.ShowErrorMessage("The Unallocated Pupils Report is only relevant where you provide tuition based on standard provision periods such as School Terms", "frmPrintSchoolSchedules Load")
            Me.Close()
            Exit Sub
        ElseIf ProvisionTypeCount = 1 Then
            cbxProvisionType.Visible = False
            lblProvisionType.Visible = False
        End If

    End Sub

End Class
