' Collects the settings for an activity plan report and turns them into one stored-procedure
' report definition. The constructor fills the provision type and period year lists and routes all
' three category radios to one handler. That handler moves the activity panel next to the checked
' radio and reloads the activity list for that category. DefineReports later reads provision type,
' year, category and the optional activity into parameters. PrintFromRecordCard instead locks the
' form to the single activity supplied by its caller.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.Models
Imports Tortenix.Manager.DataProxy
Imports Tortenix.DataProxy

Public Class frmPrintActivityPlan

    Private m_WeekStartChanged As Boolean

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintActivityPlan"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ComboLookup.LookupProvisionType(cbxProvisionType)

        ' Which year list is used depends on the provision type's PeriodType: "T" loads years tied
        ' to that provision type, any other value a plain year list. cbxProvisionType_ValueChanged
        ' repeats this rule, so both places must change together. It relies on LookupProvisionType
        ' leaving an entry selected so that a record comes back here.
        Dim curProvisionType As tblProvisionType

        Using oProvisionType As New ProvisionType(CoreV4.Common.ConnectionKey)
            curProvisionType = oProvisionType.GetProvisionType(cbxProvisionType.Value)
        End Using

        If curProvisionType.PeriodType = "T" Then
            ComboLookup.LookupPeriodYear(cbxPeriodYear, cbxProvisionType.Value)
        Else
            ComboLookup.LookupYears(cbxPeriodYear)
        End If

        ' With only one provision type on offer, the choice and its label are hidden, but that
        ' single value still reaches the report.
        If cbxProvisionType.DataSource.count = 1 Then
            cbxProvisionType.Visible = False
            lblProvisionType.Visible = False
        End If

        ' Schools are the starting list; the category handler reloads it whenever a radio changes.
        ComboLookup.LookupSchool(cbxActivityTypeID)

        ' CheckedChanged fires on both the radio being cleared and the one being set, so the
        ' handler reads the current Checked states rather than the sender.
        AddHandler rdoSchool.CheckedChanged, AddressOf rdoActivityType_CheckedChanged
        AddHandler rdoGroup.CheckedChanged, AddressOf rdoActivityType_CheckedChanged
        AddHandler rdoCentre.CheckedChanged, AddressOf rdoActivityType_CheckedChanged

    End Sub

    ''' <summary>
    ''' The callback fills param with the activity id at index 0 and a category letter S, C or G at
    ''' index 1. Each case checks its radio before setting the id, so the handler has already loaded
    ''' that category's list. It then hides the other radios and forces the filter on and read-only.
    ''' Any other letter, or a False result, leaves the form unshown.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])

        Dim param = New List(Of Object)
        If dGetReportParameters.DynamicInvoke(FunctionKey, param) Then
            Select Case param(1)
                Case "S"
                    MyBase.Show()
                    Me.rdoSchool.Checked = True
                    Me.pnlActivityType.Top = Me.rdoSchool.Top
                    Me.cbxActivityTypeID.Value = param(0)
                    Me.chkActivityTypeID.Checked = True
                    Me.cbxActivityTypeID.ReadOnly = True
                    Me.chkActivityTypeID.Enabled = False
                    Me.rdoGroup.Enabled = False
                    Me.rdoGroup.Visible = False
                    Me.rdoCentre.Enabled = False
                    Me.rdoCentre.Visible = False

                Case "C"
                    MyBase.Show()
                    Me.rdoCentre.Checked = True
                    Me.pnlActivityType.Top = Me.rdoCentre.Top
                    Me.cbxActivityTypeID.Value = param(0)
                    Me.chkActivityTypeID.Checked = True
                    Me.cbxActivityTypeID.ReadOnly = True
                    Me.chkActivityTypeID.Enabled = False
                    Me.rdoGroup.Enabled = False
                    Me.rdoGroup.Visible = False
                    Me.rdoSchool.Enabled = False
                    Me.rdoSchool.Visible = False

                Case "G"
                    MyBase.Show()
                    Me.rdoGroup.Checked = True
                    Me.pnlActivityType.Top = Me.rdoGroup.Top
                    Me.cbxActivityTypeID.Value = param(0)
                    Me.chkActivityTypeID.Checked = True
                    Me.cbxActivityTypeID.ReadOnly = True
                    Me.chkActivityTypeID.Enabled = False
                    Me.rdoSchool.Enabled = False
                    Me.rdoSchool.Visible = False
                    Me.rdoCentre.Enabled = False
                    Me.rdoCentre.Visible = False

            End Select
        End If

    End Sub

    Public Sub Display(ByVal ContactCategory As Integer)

        Me.Show()

        Select Case ContactCategory
            Case 8
                Me.rdoSchool.Checked = True
            Case 16
                Me.rdoCentre.Checked = True
            Case Else
                Me.rdoGroup.Checked = True
        End Select

    End Sub

    Private Sub cbxProvisionType_ValueChanged(sender As Object, e As EventArgs) Handles cbxProvisionType.ValueChanged
        ' Text typed into the combo that matches no item is ignored, so GetProvisionType only
        ' receives a listed value.
        If cbxProvisionType.IsItemInList() Then
            Dim selProvisionType As tblProvisionType

            Using oProvisionType As New ProvisionType(CoreV4.Common.ConnectionKey)
                selProvisionType = oProvisionType.GetProvisionType(cbxProvisionType.Value)
            End Using

            If selProvisionType.PeriodType = "T" Then
                ComboLookup.LookupPeriodYear(cbxPeriodYear, cbxProvisionType.Value)
            Else
                ComboLookup.LookupYears(cbxPeriodYear)
            End If

        End If
    End Sub

    Private Sub chkActivityTypeID_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkActivityTypeID.CheckedChanged
        ' Hiding the combo stands for "all activities"; DefineReports then sends Guid.Empty.
        If chkActivityTypeID.Checked Then
            cbxActivityTypeID.Visible = True
        Else
            cbxActivityTypeID.Visible = False
        End If
    End Sub

    Private Sub rdoActivityType_CheckedChanged(sender As System.Object, e As System.EventArgs)
        ' The panel's Top is aligned with the chosen radio so the activity combo sits beside it.
        If rdoSchool.Checked Then
            Me.pnlActivityType.Top = Me.rdoSchool.Top
            ComboLookup.LookupSchool(cbxActivityTypeID)
        ElseIf rdoCentre.Checked Then
            Me.pnlActivityType.Top = Me.rdoCentre.Top
            ComboLookup.LookupCentre(cbxActivityTypeID)
        Else
            Me.pnlActivityType.Top = Me.rdoGroup.Top
            ComboLookup.LookupGroup(cbxActivityTypeID)
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        ' Exactly one report is rebuilt on each call. The summary and detail layouts share the
        ' same stored procedure and parameters.
        MyBase.Reports.Clear()

        Dim report As Report
        If chkSummary.Checked Then
            report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ActivityPlanSummary")
        Else
            report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ActivityPlan")
        End If

        report.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", cbxProvisionType.Value)
        ' The range covers one academic year. For year Y and a start month of 9, FromDate is the
        ' 1st of month 9 in Y and ToDate is one day before the same date in Y+1, the last day of
        ' month 8.
        report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", New Date(cbxPeriodYear.Value, ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, 1))
        report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", New Date(cbxPeriodYear.Value, ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth, 1).AddYears(1).AddDays(-1))

        ' These are the same 8, 16 and 0 codes used by Display, with 0 standing for groups.
        If Me.rdoSchool.Checked Then
            report.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 8)
        ElseIf Me.rdoCentre.Checked Then
            report.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 16)
        Else
            report.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 0)
        End If

        If Me.chkActivityTypeID.Checked Then
            report.ReportSQLCommand.Parameters.AddWithValue("@ActivityTypeId", Me.cbxActivityTypeID.Value)
        Else
            report.ReportSQLCommand.Parameters.AddWithValue("@ActivityTypeId", Guid.Empty)
        End If

        ' The title shows the provision type's display text, not its value, beside the chosen
        ' year.
        report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Activity Plan for {0} : {1}", cbxProvisionType.Text, cbxPeriodYear.Value))
        report.RunTimeLocalFields.Add("__ReportBusinessName", common.curConfiguration.BusinessName)
        report.ReportSQLCommand.CommandText = "rptx_ActivityPlan"
        report.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        MyBase.Reports.Add(report)


    End Sub

    Private Sub frmPrintSchoolSchedules_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Runs the inherited initialisation once the form has loaded.
        Me.InitialiseFunction()
    End Sub


End Class
