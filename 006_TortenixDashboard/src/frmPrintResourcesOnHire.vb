Imports Tortenix.CoreV4
''' <summary>
''' Lists the resources on hire at a date, optionally for one resource group, resource type or
''' school.
''' </summary>
Public Class frmPrintResourcesOnHire

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceOnHire"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        ComboLookup.LookupResourceType(cbxResourceType, False)
        ComboLookup.LookupSchool(cbxSchool)
        dtpOnHireDate.Value = Now.Date
    End Sub

    Protected Overrides Sub DefineReports()
        If chkResourceGroup.Checked AndAlso cbxResourceGroup.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a resource group", "Resources On Hire")
            Exit Sub
        End If
        If chkResourceType.Checked AndAlso cbxResourceType.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a resource type", "Resources On Hire")
            Exit Sub
        End If
        If chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a school", "Resources On Hire")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourcesOnHire")
        ' Guid.Empty is sent for an unticked filter, as in the stock report.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceGroup", If(chkResourceGroup.Checked, cbxResourceGroup.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceType", If(chkResourceType.Checked, cbxResourceType.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", If(chkSchool.Checked, cbxSchool.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@OnHireDate", CDate(dtpOnHireDate.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_ResourcesOnHire"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Resources On Hire At {0}", Format(dtpOnHireDate.Value, "dd-MMM-yyyy")))
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkResourceGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkResourceGroup.CheckedChanged
        cbxResourceGroup.Visible = chkResourceGroup.Checked
    End Sub

    Private Sub chkResourceType_CheckedChanged(sender As Object, e As EventArgs) Handles chkResourceType.CheckedChanged
        cbxResourceType.Visible = chkResourceType.Checked
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        cbxSchool.Visible = chkSchool.Checked
    End Sub

    Private Sub frmPrintResourcesOnHire_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
