' A report form for unscheduled requirements: the user picks a contact category (school, centre or
' group), can narrow it to one contact, and sets a date range. It is opened through Display, which
' only preselects a category, or through PrintFromRecordCard, which gets a contact and a category
' letter from a delegate and locks the form to that contact. The radio and checkbox handlers show
' only the controls of the chosen category. DefineReports checks that any ticked filter has a
' selection, then rebuilds the inherited Reports list as one stored-procedure report.
Imports Tortenix.CoreV4
Imports Infragistics
Public Class frmPrintUnscheduledRequirement

    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "PrintUnscheduledRequirements"

    End Sub

    Public Sub New()

        ' This call is required by the Designer.
        InitializeComponent()

        ' The combos are filled here, so a value can be assigned to them before the form is first
        ' shown.
        ComboLookup.LookupSchool(cbxSchool)

        ComboLookup.LookupCentre(cbxCentre)

        ComboLookup.LookupGroup(cbxGroup)
    End Sub

    Public Overloads Sub Display(ContactCategory As Integer)

        ' 8 and 16 are the same codes DefineReports sends as @ContactCategory; any other value, 0
        ' included, falls to group. Setting Checked fires the matching radio handler, which hides
        ' the other categories' controls.
        Select Case ContactCategory
            Case 8 'School
                Me.rdoSchool.Checked = True
            Case 16 'Centre
                Me.rdoCentre.Checked = True
            Case Else 'Group
                Me.rdoGroup.Checked = True
        End Select

        Me.Show()

    End Sub

    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As System.Delegate)

        Dim Parameters As New List(Of Object)

        ' The delegate gets the function key and an empty list, and its result is used as a
        ' Boolean; on False nothing is shown. The list must then hold the contact value at index 0
        ' and a category letter at index 1; any letter other than S, G or C leaves the form
        ' hidden.
        If dGetReportParameters.DynamicInvoke(FunctionKey, Parameters) Then

            Select Case Parameters.Item(1)

                Case "S" 'School

                    Me.Show()
                    cbxSchool.Value = Parameters.Item(0)
                    chkSchool.Checked = True
                    cbxSchool.ReadOnly = True
                    chkSchool.Enabled = False
                    Me.rdoSchool.Checked = True
                    Me.rdoSchool.Enabled = False
                    Me.rdoCentre.Visible = False
                    Me.rdoGroup.Visible = False
                    chkCentre.Visible = False
                    chkGroup.Visible = False
                    cbxCentre.Visible = False
                    cbxGroup.Visible = False

                Case "G" 'Group


                    Me.Show()
                    ' The radio is checked before the checkbox here because
                    ' rdoGroup_CheckedChanged resets chkGroup to unchecked.
                    Me.rdoGroup.Checked = True
                    cbxGroup.Value = Parameters.Item(0)
                    chkGroup.Checked = True
                    cbxGroup.ReadOnly = True
                    chkGroup.Enabled = False
                    Me.rdoGroup.Enabled = False
                    Me.rdoCentre.Visible = False
                    Me.rdoSchool.Visible = False
                    chkCentre.Visible = False
                    chkSchool.Visible = False
                    cbxCentre.Visible = False
                    cbxSchool.Visible = False

                Case "C" 'Centre

                    Me.Show()
                    ' As with group, the radio comes first so its handler's reset of chkCentre is
                    ' overwritten on the next lines.
                    rdoCentre.Checked = True
                    rdoCentre.Enabled = False
                    rdoGroup.Visible = False
                    rdoSchool.Visible = False
                    cbxCentre.Value = Parameters.Item(0)
                    chkCentre.Checked = True
                    cbxCentre.ReadOnly = True
                    chkCentre.Enabled = False
                    chkGroup.Visible = False
                    chkSchool.Visible = False
                    cbxGroup.Visible = False
                    cbxSchool.Visible = False
                    lblFromDate.Focus()


            End Select

        End If

    End Sub

    Protected Overrides Sub DefineReports()

        ' An error is raised only when the chosen category's filter box is ticked but its combo is
        ' empty; in that case Reports is left as it was.
        If Me.rdoCentre.Checked AndAlso chkCentre.Checked AndAlso cbxCentre.Value Is Nothing Then

            ShowErrorMessage("Please select a centre", "Print Unscheduled Requirements")

        ElseIf Me.rdoSchool.Checked AndAlso chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then

            ShowErrorMessage("Please select a school", "Print Unscheduled Requirements")

        ElseIf Me.rdoGroup.Checked AndAlso chkGroup.Checked AndAlso cbxGroup.Value Is Nothing Then

            ShowErrorMessage("Please select a group", "Print Unscheduled Requirements")

        Else

            ' Clearing first means each call leaves exactly one report defined.
            Reports.Clear()

            Dim Rep As New Report(System.Reflection.Assembly.GetExecutingAssembly, "UnscheduledRequirements")

            Rep.ReportSQLCommand.CommandText = "rptx_UnscheduledRequirements"

            If Me.rdoSchool.Checked Then

                Rep.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 8)
                ' IIf evaluates both branches and picks one, so with the box unticked Guid.Empty
                ' is sent in place of a contact even if the combo still holds a value.
                Rep.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", IIf(chkSchool.Checked, cbxSchool.Value, Guid.Empty))

                Rep.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Unscheduled Requirements From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))

            ElseIf Me.rdoGroup.Checked Then

                ' Group is sent as 0, the same value that reaches Case Else in Display.
                Rep.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 0)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", IIf(chkGroup.Checked, cbxGroup.Value, Guid.Empty))

                Rep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Group Unscheduled Requirements From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))

            ElseIf Me.rdoCentre.Checked Then

                Rep.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 16)
                Rep.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", IIf(chkCentre.Checked, cbxCentre.Value, Guid.Empty))

                Rep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Centre Unscheduled Requirements From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))

            End If

            ' Only the Date part is passed, so any time of day held by the pickers does not reach
            ' the procedure.
            Rep.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.date)
            Rep.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.date)
            Rep.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
            ' CommandType makes the command text run as a stored procedure name rather than as SQL
            ' text.
            Rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            Reports.Add(Rep)

        End If

    End Sub

    Private Sub frmPrintUnscheduledRequirement_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Runs the inherited InitialiseFunction each time the form loads.
        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' Unticking only hides the combo; its value stays but DefineReports ignores it while the box
    ''' is unticked.
    ''' </summary>
    Private Sub chkCentre_CheckedChanged(sender As Object, e As EventArgs) Handles chkCentre.CheckedChanged
        Me.cbxCentre.Visible = Me.chkCentre.Checked
    End Sub

    Private Sub chkGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkGroup.CheckedChanged
        Me.cbxGroup.Visible = Me.chkGroup.Checked
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        Me.cbxSchool.Visible = Me.chkSchool.Checked
    End Sub

    ''' <summary>
    ''' Only the newly checked radio acts; the event for the radio being unchecked falls through.
    ''' Setting chkCentre to False also hides cbxCentre through chkCentre_CheckedChanged, so a
    ''' category always starts unfiltered.
    ''' </summary>
    Private Sub rdoCentre_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCentre.CheckedChanged

        If Me.rdoCentre.Checked Then

            Me.chkCentre.Visible = True
            Me.chkCentre.Checked = False
            Me.chkGroup.Visible = False
            Me.cbxGroup.Visible = False
            Me.chkSchool.Visible = False
            Me.cbxSchool.Visible = False

        End If

    End Sub

    Private Sub rdoGroup_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGroup.CheckedChanged

        If Me.rdoGroup.Checked Then

            Me.chkGroup.Visible = True
            Me.chkGroup.Checked = False
            Me.chkCentre.Visible = False
            Me.cbxCentre.Visible = False
            Me.chkSchool.Visible = False
            Me.cbxSchool.Visible = False

        End If

    End Sub

    Private Sub rdoSchool_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSchool.CheckedChanged

        If Me.rdoSchool.Checked Then

            Me.chkSchool.Visible = True
            Me.chkSchool.Checked = False
            Me.chkCentre.Visible = False
            Me.cbxCentre.Visible = False
            Me.chkGroup.Visible = False
            Me.cbxGroup.Visible = False

        End If

    End Sub

End Class
