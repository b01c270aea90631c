' Lets the user choose and set up a school pupil report, then turns those choices into one Report
' for the frmPrintBase printing code. The report type option decides which stored procedure and
' title are used. Only the "R" type offers the school filter, and the two change handlers keep the
' checkbox and combo visibility in step. DefineReports reads the controls at print time and
' rebuilds the Reports list from scratch. When the form is opened from a record card, the school
' is preset, and PrintFromRecordCard also locks it.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4

Public Class frmPrintSchoolPupilAnalysis
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SchoolPupilAnalysis"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupSchool(Me.cbxSchool)
        ' The activity type group is shown only when the education parameters for the current
        ' connection enable activity groups. Even when the group is hidden, optActivityType is
        ' still passed to every report.
        Me.gbxActivityType.Visible = ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseActivityGroups


    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
        Dim argument As List(Of Object) = New List(Of Object) From {}

        ' The delegate receives the function key and the empty list. The form is shown only when
        ' it returns True, and argument(0) is then read as the school, so a True result must come
        ' with at least one item in the list.
        If dGetReportParameters.DynamicInvoke(FunctionKey, argument) Then

            Me.Show()
            Me.cbxSchool.Value = argument(0)
            Me.chkSchool.Checked = True
            ' Making both the combo and the checkbox read-only keeps the report tied to the record
            ' card's school.
            Me.cbxSchool.ReadOnly = True
            Me.chkSchool.Enabled = False

        End If
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        '+ display school if checked hide if unchecked

        If Me.chkSchool.Checked Then
            Me.cbxSchool.Visible = True
        Else
            Me.cbxSchool.Visible = False
        End If

    End Sub
    Protected Overrides Sub DefineReports()

        ' Clearing first means the early exit below leaves Reports empty instead of keeping a
        ' report from an earlier print.
        Reports.Clear()

        Dim rReport As Report

        If Me.optReportType.Value = "R" Then
            If Me.chkSchool.Checked AndAlso Me.cbxSchool.Value Is Nothing Then
                'message set school 
                CoreFunctions.ShowErrorMessage("Please select a School", "Print School Pupil Analysis")
                Exit Sub
            Else


                rReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolPupilAnalysis")

                If Me.chkSchool.Checked Then
                    rReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", Me.cbxSchool.Value)
                Else
                    ' Guid.Empty is sent when the checkbox is off, so @SchoolID is supplied in
                    ' both cases.
                    rReport.ReportSQLCommand.Parameters.AddWithValue("@SchoolID", Guid.Empty)
                End If
                rReport.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", Me.optActivityType.Value)

                rReport.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Me.dtAsAtDate.Value)
                rReport.ReportSQLCommand.CommandText = "rptx_SchoolPupilAnalysis"

                rReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

                ' The title embeds the as-at date, formatted with the "Medium Date" named format.
                rReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Pupil Analysis as at {0}", Format(Me.dtAsAtDate.Value, "Medium Date")))
            End If

        ElseIf Me.optReportType.Value = "T" Then

            ' The "T" branch and the fallback below run the same stored procedure with the same
            ' parameters and no school filter. They differ only in their title text.
            rReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolPupilCount")
            rReport.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", Me.optActivityType.Value)
            rReport.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Me.dtAsAtDate.Value)
            rReport.ReportSQLCommand.CommandText = "rptx_SchoolPupilCount"
            rReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            rReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Pupil Count by schools as at {0}", Format(Me.dtAsAtDate.Value, "Medium Date")))
        Else

            rReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "SchoolPupilCount")
            rReport.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", Me.optActivityType.Value)
            rReport.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Me.dtAsAtDate.Value)
            rReport.ReportSQLCommand.CommandText = "rptx_SchoolPupilCount"
            rReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            rReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Pupil Count as at {0}", Format(Me.dtAsAtDate.Value, "Medium Date")))
        End If


        ' This is added after the branches so every report built here carries the business name.
        rReport.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        Reports.Add(rReport)
    End Sub

    Private Sub frmPrintSchoolPupilAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()

    End Sub

    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)
        Me.cbxSchool.Value = dr("SchoolID")
        Me.chkSchool.Checked = True

        ' Unlike PrintFromRecordCard, this opens the form modally and leaves the school checkbox
        ' and combo editable.
        Me.ShowDialog()

    End Sub

    Private Sub optReportType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optReportType.ValueChanged


        ' Only the "R" report takes a school. For other types both controls are hidden, but
        ' chkSchool keeps its checked state for when "R" is chosen again.
        If optReportType.Value = "R" Then


            Me.chkSchool.Visible = True
            If Me.chkSchool.Checked Then
                Me.cbxSchool.Visible = True

            Else
                Me.cbxSchool.Visible = False
            End If

        Else
            Me.chkSchool.Visible = False
            Me.cbxSchool.Visible = False
            ' otherwise hide
        End If

    End Sub

End Class
