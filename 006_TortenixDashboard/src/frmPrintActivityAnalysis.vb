' Builds one stored-procedure report from the user's choices: an activity analysis (detail or
' summary) filtered by venue, activity group, activity and date range, or an activity comparison
' for an academic year. The constructor fills the lookup combos. The radio and checkbox handlers
' then show, hide and clear the dependent controls and reload the activity group and activity
' lists. PrintFromRecordCard can preset and lock those controls from values returned by a
' caller-supplied delegate. DefineReports reads the resulting control state, validates it, and
' puts at most one configured Report into the inherited Reports collection.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class frmPrintActivityAnalysis
    Inherits frmPrintBase

    ''' <summary>
    ''' Stores this form's key in the inherited m_FunctionKey field.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintActivityAnalysis"
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        Me.InitializeComponent()
        ' The activity filter starts hidden; refreshActivity shows chkActivity only once an
        ' activity group is chosen and detail is on.
        cbxActivity.Visible = False
        chkActivity.Visible = False
        ComboLookup.LookupSchool(cbxSchool)
        ComboLookup.LookupCentre(cbxCentre)
        ComboLookup.LookupActivityGroup(cbxActivityGroup)
        ComboLookup.LookupGroup(cbxGroup)
        ComboLookup.LookupYears(cbxAcademicYear)
        ' If this changes the radio's state, rdoSchool_CheckedChanged runs and reloads
        ' cbxActivityGroup with the "T" filter, replacing the unfiltered list loaded above.
        rdoSchool.Checked = True
        ' Attached by hand after the combos are filled, so the initial lookups above do not run
        ' cbxActivityGroup_ValueChanged.
        AddHandler cbxActivityGroup.ValueChanged, AddressOf cbxActivityGroup_ValueChanged
        ' With activity groups disabled in the education parameters, the checkbox is hidden, so a
        ' user cannot tick it and DefineReports sends Guid.Empty for @ActivityGroup.
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseActivityGroups Then chkActivityGroup.Visible = False
    End Sub

    ''' <summary>
    ''' Preselects the venue radio from a one-letter code before showing the form; any code other
    ''' than "S", "G" or "C" keeps the current selection.
    ''' </summary>
    Overloads Sub Display(ByVal CustomerType As String)
        Select Case CustomerType
            Case "S"
                rdoSchool.Checked = True
            Case "G"
                rdoGroup.Checked = True
            Case "C"
                rdoCentre.Checked = True
        End Select
        MyBase.Show()
    End Sub

    ''' <summary>
    ''' The delegate is called with the function key and an empty list, and must return True after
    ''' filling it: item 0 is the preset ID, item 1 the type code, and for "A" item 2 is the
    ''' activity group. Every case forces and locks detail on, so only the detailed report can be
    ''' produced.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)

        Dim lstValues As New System.Collections.Generic.List(Of Object)
        If dGetReportParameters.DynamicInvoke(New Object() {FunctionKey, lstValues}) Then
            'if we get here, parameters have been successfully extracted from db for this function
            'so we can populate the controls
            Select Case lstValues(1)
                Case "S"
                    MyBase.Show()
                    Me.chkShowDetail.Checked = True
                    Me.chkShowDetail.Enabled = False
                    Me.cbxSchool.Value = lstValues(0)
                    ' The radio is set before chkSchool is ticked because rdoSchool_CheckedChanged
                    ' unchecks chkSchool; in the other order the school filter could end up off.
                    Me.rdoSchool.Checked = True
                    Me.rdoSchool.Enabled = False
                    Me.chkSchool.Checked = True
                    Me.cbxSchool.ReadOnly = True
                    Me.chkSchool.Enabled = False
                    Me.rdoGroup.Visible = False
                    Me.chkGroup.Visible = False
                    Me.cbxGroup.Visible = False
                    Me.rdoCentre.Visible = False
                    Me.chkCentre.Visible = False
                    Me.cbxCentre.Visible = False
                Case "C"
                    MyBase.Show()
                    Me.chkShowDetail.Checked = True
                    Me.chkShowDetail.Enabled = False
                    Me.cbxCentre.Value = lstValues(0)
                    Me.rdoCentre.Checked = True
                    Me.rdoCentre.Enabled = False
                    Me.chkCentre.Checked = True
                    Me.cbxCentre.ReadOnly = True
                    Me.chkCentre.Enabled = False
                    Me.rdoGroup.Visible = False
                    Me.chkGroup.Visible = False
                    Me.cbxGroup.Visible = False
                    Me.rdoSchool.Visible = False
                    Me.chkSchool.Visible = False
                    Me.cbxSchool.Visible = False
                Case "G"
                    MyBase.Show()
                    Me.chkShowDetail.Checked = True
                    Me.chkShowDetail.Enabled = False
                    Me.cbxGroup.Value = lstValues(0)
                    ' As in the school case, rdoGroup must be checked before chkGroup, since its
                    ' handler clears chkGroup.
                    Me.rdoGroup.Checked = True
                    Me.rdoGroup.Enabled = False
                    Me.chkGroup.Checked = True
                    Me.cbxGroup.ReadOnly = True
                    Me.chkGroup.Enabled = False
                    Me.rdoSchool.Visible = False
                    Me.chkSchool.Visible = False
                    Me.cbxSchool.Visible = False
                    Me.rdoCentre.Visible = False
                    Me.chkCentre.Visible = False
                    Me.cbxCentre.Visible = False
                Case "AG"
                    MyBase.Show()
                    Me.chkShowDetail.Checked = True
                    Me.chkShowDetail.Enabled = False
                    Me.cbxActivityGroup.Value = lstValues(0)
                    Me.chkActivityGroup.Checked = True
                    Me.cbxActivityGroup.ReadOnly = True
                    Me.chkActivityGroup.Enabled = False
                    ' For activity group presets the venue radios are only disabled, not hidden,
                    ' so whichever venue was already selected (School by default) still drives
                    ' @VenueType.
                    Me.rdoCentre.Enabled = False
                    Me.rdoGroup.Enabled = False
                    Me.rdoSchool.Enabled = False
                Case "A"
                    MyBase.Show()
                    ' Detail is ticked first because refreshActivity loads activities only while
                    ' chkShowDetail is checked.
                    Me.chkShowDetail.Checked = True
                    Me.chkShowDetail.Enabled = False
                    Me.chkActivity.Checked = True
                    Me.cbxActivity.ReadOnly = True
                    Me.chkActivity.Enabled = False
                    ' The group is set and ticked before cbxActivity.Value is assigned, so the
                    ' value change and chkActivityGroup_CheckedChanged load that group's
                    ' activities into cbxActivity first.
                    Me.cbxActivityGroup.Value = lstValues(2)
                    Me.chkActivityGroup.Checked = True
                    Me.cbxActivity.Value = lstValues(0)
                    Me.cbxActivityGroup.ReadOnly = True
                    Me.chkActivityGroup.Enabled = False
                    Me.rdoCentre.Enabled = False
                    Me.rdoGroup.Enabled = False
                    Me.rdoSchool.Enabled = False
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Each venue radio handler runs on both check and uncheck. When checked it shows its own
    ''' filter checkbox, unchecks the other two, whose handlers hide their combos, and reloads the
    ''' activity groups for the venue type.
    ''' </summary>
    Private Sub rdoSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchool.CheckedChanged
        If rdoSchool.Checked Then
            Me.chkSchool.Visible = True
            Me.chkSchool.Checked = False
            Me.chkCentre.Visible = False
            Me.chkCentre.Checked = False
            Me.chkGroup.Visible = False
            Me.chkGroup.Checked = False
            refreshActivityGroup()
        Else
            Me.chkSchool.Visible = False
        End If

    End Sub

    Private Sub rdoCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCentre.CheckedChanged
        If rdoCentre.Checked Then
            Me.chkCentre.Visible = True
            Me.chkCentre.Checked = False
            Me.chkSchool.Visible = False
            Me.chkSchool.Checked = False
            Me.chkGroup.Visible = False
            Me.chkGroup.Checked = False
            refreshActivityGroup()
        Else
            Me.chkCentre.Visible = False
        End If

    End Sub

    Private Sub rdoGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoGroup.CheckedChanged
        If Me.rdoGroup.Checked Then
            Me.chkCentre.Visible = False
            Me.chkCentre.Checked = False
            Me.chkSchool.Visible = False
            Me.chkSchool.Checked = False
            Me.chkGroup.Visible = True
            Me.chkGroup.Checked = False
            refreshActivityGroup()
        Else
            Me.chkGroup.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Each specific-venue checkbox only toggles whether its combo is visible; the combo's value is
    ''' kept either way.
    ''' </summary>
    Private Sub chkSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSchool.CheckedChanged
        If Me.chkSchool.Checked Then
            Me.cbxSchool.Visible = True
        Else
            Me.cbxSchool.Visible = False
        End If

    End Sub

    Private Sub chkCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCentre.CheckedChanged
        If Me.chkCentre.Checked Then
            Me.cbxCentre.Visible = True
        Else
            Me.cbxCentre.Visible = False
        End If

    End Sub

    Private Sub chkGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged
        If Me.chkGroup.Checked Then
            Me.cbxGroup.Visible = True
        Else
            Me.cbxGroup.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Unticking the group also hides and unticks the activity filter, so an activity cannot stay
    ''' selected without a group.
    ''' </summary>
    Private Sub chkActivityGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivityGroup.CheckedChanged
        If Me.chkActivityGroup.Checked Then
            Me.cbxActivityGroup.Visible = True
            refreshActivity()
        Else
            Me.cbxActivityGroup.Visible = False
            Me.chkActivity.Visible = False
            Me.chkActivity.Checked = False
        End If

    End Sub

    Private Sub chkActivity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivity.CheckedChanged
        If Me.chkActivity.Checked Then
            Me.cbxActivity.Visible = True
        Else
            Me.cbxActivity.Visible = False
        End If

    End Sub

#Region "Referesh Controls"

    ''' <summary>
    ''' A cleared group empties the activity combo; a set value reloads activities only when
    ''' IsItemInList is true.
    ''' </summary>
    Private Sub cbxActivityGroup_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cbxActivityGroup.Value Is Nothing Then
            ComboLookupBase.SetEmpty(cbxActivity)
        Else
            If cbxActivityGroup.IsItemInList Then refreshActivity()
        End If
    End Sub
#End Region

    Private Sub frmPrintPupilRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' With no group, both activity controls are hidden. With a group and detail off, nothing
    ''' changes here; chkShowDetail_CheckedChanged handles hiding in that case.
    ''' </summary>
    Private Sub refreshActivity()
        If cbxActivityGroup.Value Is Nothing Then
            Me.chkActivity.Visible = False
            Me.cbxActivity.Visible = False
        Else
            If chkShowDetail.Checked Then
                ComboLookup.LookupActivity(cbxActivity, cbxActivityGroup.Value)
                chkActivity.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Centre and school use the "T" activity group filter and group uses "G". Reloading can change
    ''' cbxActivityGroup.Value and so run its ValueChanged handler.
    ''' </summary>
    Private Sub refreshActivityGroup()
        If rdoCentre.Checked OrElse rdoSchool.Checked Then
            ComboLookup.LookupActivityGroup(cbxActivityGroup, "T")
        Else
            ComboLookup.LookupActivityGroup(cbxActivityGroup, "G")
        End If
    End Sub

#Region "optReportType.ValueChanged"

    ''' <summary>
    ''' Option index 0 shows the first tab and any other index the second; an exception raised while
    ''' selecting the tab is caught and not rethrown.
    ''' </summary>
    Private Sub optReportType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReportType.ValueChanged
        Try
            If optReportType.CheckedIndex = 0 Then
                tcReportType.Tabs(0).Selected = True
            Else
                tcReportType.Tabs(1).Selected = True
            End If
        Catch ex As Exception
            Dim sDummy As Exception = ex
        End Try
    End Sub

#End Region

#Region "DefineReports"

    ''' <summary>
    ''' Reports is cleared first, so a validation failure leaves it empty and a repeated run does
    ''' not add a second report. Option index 0 builds the analysis; any other index builds the
    ''' comparison.
    ''' </summary>
    Protected Overrides Sub DefineReports()
        Reports.Clear()
        Dim rptActivityAnalysis As Report = Nothing
        If optReportType.CheckedIndex = 0 Then

            ' Each check applies only when that filter is ticked: an unticked filter means all
            ' values and is sent as Guid.Empty below.
            If Me.rdoCentre.Checked Then
                If Me.chkCentre.Checked AndAlso cbxCentre.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a centre", "Print Activity Analysis")
                    Exit Sub
                End If
            End If
            If Me.rdoSchool.Checked Then
                If Me.chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a school", "Print Activity Analysis")
                    Exit Sub
                End If
            End If
            If rdoGroup.Checked Then
                If chkGroup.Checked AndAlso cbxGroup.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a Group", "Print Activity Analysis")
                    Exit Sub
                End If
            End If
            If Me.chkActivityGroup.Checked AndAlso cbxActivityGroup.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select an Activity Group", "Print Activity Analysis")
                Exit Sub
            End If
            ' The activity check also requires detail, matching the parameter logic further down,
            ' which ignores chkActivity for the summary.
            If Me.chkShowDetail.Checked AndAlso Me.chkActivity.Checked AndAlso cbxActivity.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select an Activity", "Print Activity Analysis")
                Exit Sub
            End If


            If TortenixDateRange1.ValidateDateRange = False Then
                Exit Sub
            End If

            Dim sDateRangeString As String = TortenixDateRange1.getDateRangeString()

            ' Detail selects both the report layout and the stored procedure by matching names,
            ' one pair for detail and one for summary.
            If Me.chkShowDetail.Checked = True Then
                rptActivityAnalysis = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ActivityAnalysis")
                rptActivityAnalysis.ReportSQLCommand.CommandText = "rptx_ActivityAnalysis"
            Else
                rptActivityAnalysis = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ActivityAnalysisSummary")
                rptActivityAnalysis.ReportSQLCommand.CommandText = "rptx_ActivityAnalysisSummary"
            End If

            Dim sbReportTitle As New System.Text.StringBuilder
            ' The venue radio sets @VenueType to 8 (school), 16 (centre) or 0 (group).
            ' @VenueTypeID is the chosen ID, or Guid.Empty when that venue's checkbox is off; for
            ' example, School with chkSchool unticked sends 8 and Guid.Empty. If no radio is
            ' checked, neither parameter nor a title is added.
            If Me.rdoSchool.Checked Then
                rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueType", 8)
                If Me.chkSchool.Checked Then
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueTypeID", Me.cbxSchool.Value)
                Else
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueTypeID", System.Guid.Empty)
                End If
                rptActivityAnalysis.RunTimeLocalFields.Add("__ReportTitle", "School Activity Analysis " & sDateRangeString)
            ElseIf Me.rdoCentre.Checked Then
                rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueType", 16)
                If Me.chkCentre.Checked Then
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueTypeID", Me.cbxCentre.Value)
                Else
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueTypeID", System.Guid.Empty)
                End If
                rptActivityAnalysis.RunTimeLocalFields.Add("__ReportTitle", "Centre Activity Analysis " & sDateRangeString)
            ElseIf Me.rdoGroup.Checked Then
                rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueType", 0)
                If Me.chkGroup.Checked Then
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueTypeID", Me.cbxGroup.Value)
                Else
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@VenueTypeID", System.Guid.Empty)
                End If
                rptActivityAnalysis.RunTimeLocalFields.Add("__ReportTitle", "Group Activity Analysis " & sDateRangeString)
            End If
            rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
            rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)

            If Me.chkActivityGroup.Checked Then
                rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroup", cbxActivityGroup.Value)
            Else
                rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroup", System.Guid.Empty)
            End If

            ' @Activity is added only for the detail procedure; the summary command gets no such
            ' parameter.
            If Me.chkShowDetail.Checked Then
                If Me.chkActivity.Checked Then
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@Activity", cbxActivity.Value)
                Else
                    rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@Activity", System.Guid.Empty)
                End If
            End If

        Else
            'Activity Comparison
            Dim dtStartOfYear As Date = DateSerial(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, 1)

            rptActivityAnalysis = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ActivityComparison")
            rptActivityAnalysis.ReportSQLCommand.CommandText = "rptx_ActivityComparison"
            rptActivityAnalysis.RunTimeLocalFields.Add("__ReportTitle", "Activity Comparison")
            rptActivityAnalysis.RunTimeLocalFields.Add("__AcademicYear", cbxAcademicYear.Value)
            rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@AcademicYear", cbxAcademicYear.Value)
            rptActivityAnalysis.ReportSQLCommand.Parameters.AddWithValue("@StartOfYear", dtStartOfYear)
        End If


        ' The timeout in seconds applies to both report types.
        rptActivityAnalysis.ReportSQLCommand.CommandTimeout = 240
        ' The business name goes into a field whose name depends on the layout: detail and
        ' comparison reports get __ReportBusinessName, and the summary gets __BusinessName.
        If Me.chkShowDetail.Checked Or optReportType.CheckedIndex = 1 Then
            rptActivityAnalysis.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        Else
            rptActivityAnalysis.RunTimeLocalFields.Add("__BusinessName", CoreV4.Common.curConfiguration.BusinessName)
        End If
        ' Set for both branches, since CommandText is a procedure name in each case.
        rptActivityAnalysis.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(rptActivityAnalysis)

    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' When a group is ticked, the activity checkbox is shown only while detail is on, and its list
    ''' is reloaded when detail turns on. Turning detail off hides chkActivity without unticking it,
    ''' which is harmless because DefineReports ignores chkActivity unless detail is checked.
    ''' </summary>
    Private Sub chkShowDetail_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowDetail.CheckedChanged
        If chkActivityGroup.Checked Then
            chkActivity.Visible = chkShowDetail.Checked
            If chkShowDetail.Checked Then refreshActivity()
        Else
            chkActivity.Visible = False
        End If
    End Sub

    Private Sub TortenixDateRange1_Load(sender As Object, e As EventArgs) Handles TortenixDateRange1.Load

    End Sub
#End Region
End Class
