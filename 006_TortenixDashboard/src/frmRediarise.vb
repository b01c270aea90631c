Imports Tortenix.CoreV4
''' <summary>
''' Rediarises the schedules (activity plans) of the chosen kinds between two dates, optionally for
''' one provision type.
''' </summary>
Public Class frmRediarise

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Rediarise"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupProvisionType(cbxProvisionType)
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date.AddMonths(1)
    End Sub

    Private Sub frmRediarise_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("From date : {0}", Format(dtpFromDate.Value, "dd-MMM-yyyy")))
        Options.Add(String.Format("To date : {0}", Format(dtpToDate.Value, "dd-MMM-yyyy")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If chkProvisionType.Checked AndAlso cbxProvisionType.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a provision type", "Rediarise")
            Return False
        End If

        Dim FromDate As Date = CDate(dtpFromDate.Value).Date
        Dim ToDate As Date = CDate(dtpToDate.Value).Date

        Using db As New Schedule(Common.ConnectionKey)
            setStatusText("Finding schedules...")
            Dim ActivityPlans As List(Of Guid) = db.GetActivityPlanIdsByDateRange(If(chkProvisionType.Checked, CType(cbxProvisionType.Value, Guid), Guid.Empty), FromDate, ToDate, chkSchools.Checked, chkCentres.Checked, chkGroups.Checked, chkAllowances.Checked)
            setProgressMaximum(ActivityPlans.Count)
            Dim ct As Integer = 0
            For Each ActivityPlan In ActivityPlans
                ct += 1
                setStatusText(String.Format("Rediarising {0}/{1}", ct, ActivityPlans.Count))
                setProgressValue(ct)
                db.RediariseActivityPlan(UpdateContext, ActivityPlan, FromDate, ToDate)
            Next
            setStatusText(String.Format("Process Complete - {0} schedules rediarised", ActivityPlans.Count))
        End Using

        CoreFunctions.ShowMessage("Rediarise complete", "Rediarise")
        Return True
    End Function

    Private Sub chkProvisionType_CheckedChanged(sender As Object, e As EventArgs) Handles chkProvisionType.CheckedChanged
        cbxProvisionType.Visible = chkProvisionType.Checked
    End Sub

End Class
