' Builds one resource stock report from the form's filters: group, category and repairer combos
' that each checkbox turns on or off, and a set of status radio buttons. The constructor fills the
' combos and hides location grouping when the education parameters turn resource locations off.
' DefineReports checks the enabled filters, clears Reports, picks a layout, then sets the
' command's parameters, stored procedure and runtime fields before adding the single report. The
' CheckedChanged handlers keep each combo's visibility in step with its checkbox, and the repair
' option also shows or hides the repairer controls and the grouping box.
Imports Tortenix.CoreV4
Public Class frmPrintResourceStock

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceStockReport"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupResourceGroup(cbxResourceGroup)
        ComboLookup.LookupResourceCategory(cbxResourceCategory)
        ComboLookup.LookupRepairer(cbxRepairer)

        ' With locations off, unchecking chkByLocation stops DefineReports from choosing the
        ' by-location layout. Hiding the group box keeps it from being checked again.
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseResourceLocation = False Then
            chkByLocation.Checked = False
            gbxGroupBy.Visible = False
        End If

    End Sub

    Protected Overrides Sub DefineReports()
        ' Both checks run before Reports.Clear, so a rejected request exits with the previous
        ' report list still in place.
        If chkResourceCategory.Checked = True Then
            If cbxResourceCategory.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select an Resource category", "Resource Stock")
                Exit Sub
            End If
        End If

        If chkResourceGroup.Checked = True Then
            If cbxResourceGroup.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select an Resource group", "Resource Stock")
                Exit Sub
            End If
        End If

        ' Clearing first means each call leaves exactly one report in Reports.
        Reports.Clear()
        Dim rptReport As Report

        ' Grouping by location picks the layout ahead of the status, except for the repair report;
        ' the command and parameters below still follow the chosen status.
        If chkByLocation.Checked AndAlso Not rdoResourcesbeingrepaired.Checked Then
            rptReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourceStockByLocation")
        Else
            If rdoResourcesbeingrepaired.Checked = True Then
                rptReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourceStockInRepai")
            Else
                rptReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourceStock")
            End If
        End If

        ' An unchecked filter still adds the parameter, with Guid.Empty, so the command always
        ' carries @ResourceGroup and @ResourceCategory. A checked filter passes the combo's Value,
        ' which the checks above have shown is not Nothing.
        If chkResourceGroup.Checked = False Then
            rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceGroup", Guid.Empty)
        Else
            rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceGroup", cbxResourceGroup.Value)
        End If

        If chkResourceCategory.Checked = False Then
            rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceCategory", Guid.Empty)
        Else
            rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceCategory", cbxResourceCategory.Value)
        End If
        ' Only the repair branch adds @Repairer, and only the other branch adds @ResourceStatus.
        ' Each stored procedure therefore receives a different parameter set.
        If rdoResourcesbeingrepaired.Checked = True Then
            If chkRepairer.Checked = False Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@Repairer", Guid.Empty)
            Else
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@Repairer", cbxRepairer.Value)
            End If
            rptReport.ReportSQLCommand.CommandText = "rptx_ResourceStockInRepair"
            rptReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            rptReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Resource Stock On Repair"))
            rptReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
            rptReport.RunTimeLocalFields.Add("__ReportTypeInStock", rdoResourcesinstock.Checked)

            Reports.Add(rptReport)
        Else
            ' The first checked radio in this chain sets the status code. For example, on hire to
            ' teachers sends 8 and all resources sends -1. If none of these radios is checked,
            ' @ResourceStatus is never added.
            If rdoResourcesinstock.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 0)
            ElseIf rdoResourcespupils.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 3)
            ElseIf rdoResourcespupilpaidbyschool.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 4)
            ElseIf rdoResourcesonhiretoteachers.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 8)
            ElseIf rdoResourcesonhiretoschools.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 5)
            ElseIf rdoResourceonhiretoCentres.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 6)
            ElseIf rdoResourcesonhiretoGroups.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", 7)
            ElseIf rdoAllResources.Checked = True Then
                rptReport.ReportSQLCommand.Parameters.AddWithValue("@ResourceStatus", -1)
            End If

            ' The same stored procedure feeds both the ResourceStock and ResourceStockByLocation
            ' layouts. Only the layout chosen above differs.
            rptReport.ReportSQLCommand.CommandText = "rptx_ResourceStock"
            rptReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure


            rptReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Resource Stock Report"))
            rptReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
            ' These Boolean fields pass the chosen status to the layout. __ReportTypeBeingRepaired
            ' is always False here, because this branch runs only when that radio is unchecked.
            rptReport.RunTimeLocalFields.Add("__ReportTypeInStock", rdoResourcesinstock.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypeBeingRepaired", rdoResourcesbeingrepaired.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypePupils", rdoResourcespupils.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypePupilPaidBySchool", rdoResourcespupilpaidbyschool.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypeOnHireToTeachers", rdoResourcesonhiretoteachers.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypeOnHireToSchools", rdoResourcesonhiretoschools.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypeOnHireToGroup", rdoResourcesonhiretoGroups.Checked)
            rptReport.RunTimeLocalFields.Add("__ReportTypeOnHireToCentre", rdoResourceonhiretoCentres.Checked)

            Reports.Add(rptReport)
        End If
    End Sub

    ''' <summary>
    ''' DefineReports reads the checkbox, not the combo's visibility. Hiding the combo does not
    ''' clear its Value, but an unchecked box still sends Guid.Empty.
    ''' </summary>
    Private Sub chkResourceGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResourceGroup.CheckedChanged
        If chkResourceGroup.Checked = True Then
            cbxResourceGroup.Visible = True
        Else
            cbxResourceGroup.Visible = False
        End If

    End Sub

    Private Sub chkResourceCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResourceCategory.CheckedChanged
        If chkResourceCategory.Checked = True Then
            cbxResourceCategory.Visible = True
        Else
            cbxResourceCategory.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The repairer combo is shown only if this box is ticked. The repair radio's handler also
    ''' hides it whenever repairs are not selected.
    ''' </summary>
    Private Sub chkRepairer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepairer.CheckedChanged
        If chkRepairer.Checked = True Then
            cbxRepairer.Visible = True
        Else
            cbxRepairer.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' When the repair option is chosen again, the repairer combo follows its checkbox. Grouping by
    ''' location is hidden while repairs are shown, and stays hidden when resource locations are off.
    ''' </summary>
    Private Sub rdoResourcesbeingrepaired_CheckedChanged(sender As Object, e As EventArgs) Handles rdoResourcesbeingrepaired.CheckedChanged
        If rdoResourcesbeingrepaired.Checked Then
            chkRepairer.Visible = True
            If chkRepairer.Checked = True Then
                cbxRepairer.Visible = True
            Else
                cbxRepairer.Visible = False
            End If
            ' Hiding the box does not uncheck chkByLocation. A tick made earlier is still in
            ' effect when another status is chosen again.
            gbxGroupBy.Visible = False
        Else
            cbxRepairer.Visible = False
            chkRepairer.Visible = False
            gbxGroupBy.Visible = ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseResourceLocation
        End If
    End Sub

    Private Sub frmPrintResourcesInStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Initialisation runs when the form loads, after the constructor has already filled the
        ' combos.
        InitialiseFunction()
    End Sub
End Class
