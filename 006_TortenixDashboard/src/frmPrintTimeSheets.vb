' Lets the user choose a period and either one teacher or a class of staff, then builds a single
' time-sheet report for printing. The constructor fills the teacher combo, and the date pickers
' cascade: a new start date sets the end date, and that change sets the return date a week later.
' DefineReports checks the selection, picks one of several report layouts from the form options,
' the teacher's contract status and the education parameters, binds stored-procedure parameters,
' and adds the business name and return address as run-time fields. PrintFromRecordCard and
' RecordCardDisplay let an outside caller open the form with a teacher already selected.
Imports Infragistics.Win.UltraWinToolTip
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Dashboard.ComboLookup
Imports Tortenix.Dashboard.TeacherPay
Imports ParameterEducation
Imports Tortenix.CoreV4.CoreFunctions
Imports System.Reflection

Public Class frmPrintTimeSheets

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TimesheetClaim"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        LookupTeacher(Me.cbxTeacher)
    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)

        Dim lstParameters As New List(Of Object)
        ' The delegate is passed the key and the empty list, and is expected to fill the list and
        ' return True. Item 0 is read as the teacher ID, so a True result with an empty list
        ' throws here.
        If CType(dGetReportParameters.DynamicInvoke(FunctionKey, lstParameters), Boolean) = True Then

            ' Show is non-modal, so the values below are applied while the form is already on
            ' screen.
            Me.Show()
            Me.cbxTeacher.Value = lstParameters(0)
            Me.chkTeacher.Checked = True
            ' Locks both the teacher and the checkbox, so the print stays tied to the record-card
            ' teacher.
            Me.cbxTeacher.ReadOnly = True
            Me.chkTeacher.Enabled = False

        End If

    End Sub

    Protected Overrides Sub DefineReports()

        ' Stops before Reports is cleared, so a failed check leaves any earlier definition in
        ' place.
        If Me.chkTeacher.Checked = True AndAlso Me.cbxTeacher.Value Is Nothing Then
            ShowErrorMessage("Please select a teacher", "Print Time Sheets")
            Exit Sub
        End If

        ' Cleared first so each print holds exactly the one report built below.
        Reports.Clear()
        Dim objReport As Report

        Dim tParameterEducation As tblParameterEducation = ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey)

        If Me.rdoCalendar.Checked = True Then

            If Me.chkTeacher.Checked = True Then
                ' A contracted teacher gets the contract-style layout and any other teacher gets
                ' the claim layout, but both paths pass the same @ContractStaff value.
                If TeacherPay.TeacherPay.isTeacherContracted(Tortenix.CoreV4.Common.ConnectionKey, Me.cbxTeacher.Value) Then
                    ' The WithBreaks layout is used when breaks or travel is on, or when travel
                    ' mileage is on. For example, UseBreaks False and UseTravel True gives Not
                    ' False, so WithBreaks is chosen. The plain layout is used only when all three
                    ' flags are off.
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetCalendarWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetCalendar")
                    End If
                Else
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaimCalendarWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaimCalendar")
                    End If
                End If

                objReport.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 4)

            Else

                ' When no single teacher is chosen, the radio button decides. Claim-only staff
                ' pass 0, and anything else falls through to the contract layout with 1.
                If Me.rdoClaimStaffOnly.Checked = True Then
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaimCalendarWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaimCalendar")
                    End If
                    objReport.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 0)
                Else
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetCalendarWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetCalendar")
                    End If
                    objReport.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 1)

                End If

            End If

            ' .Date drops the time of day, so the period runs whole day to whole day.
            objReport.ReportSQLCommand.Parameters.AddWithValue("@PeriodStart", Me.dtpFromDate.Value.Date)
            objReport.ReportSQLCommand.Parameters.AddWithValue("@PeriodEnd", Me.dtpToDate.Value.Date)
            If Me.chkTeacher.Checked = True Then
                objReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Me.cbxTeacher.Value)
            Else
                ' With no single teacher, Guid.Empty is passed in place of a teacher ID.
                objReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", System.Guid.Empty)
            End If
            ' Unlike the period bounds, the return date is passed with its time part.
            objReport.ReportSQLCommand.Parameters.AddWithValue("@PeriodReturn", Me.dtpReturnDate.Value)
            ' The calendar procedure takes @PeriodStart/@PeriodEnd, while the other branch calls a
            ' different procedure that takes @FromDate/@ToDate, so the parameter names must match
            ' the CommandText chosen.
            objReport.ReportSQLCommand.CommandText = "rptx_TeacherTimeSheetCalendar"
        Else


            ' Mirrors the calendar branch with the Contract/Claim layouts. Here @TeacherID is
            ' added inside each teacher branch instead of after them.
            If Me.chkTeacher.Checked = True Then
                If TeacherPay.TeacherPay.isTeacherContracted(Tortenix.CoreV4.Common.ConnectionKey, Me.cbxTeacher.Value) Then
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetContractWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetContract")
                    End If
                Else
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaimWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaim")
                    End If
                End If

                objReport.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 4)
                objReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Me.cbxTeacher.Value)
            Else

                If Me.rdoClaimStaffOnly.Checked = True Then
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaimWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetClaim")
                    End If
                    objReport.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 0)
                Else
                    If Not (tParameterEducation.UseBreaks = False AndAlso tParameterEducation.UseTravel = False) OrElse tParameterEducation.UseTravelMileage = True Then
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetContractWithBreaks")
                    Else
                        objReport = New Report(Assembly.GetExecutingAssembly, "TeacherTimeSheetContract")
                    End If
                    objReport.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 1)
                End If

                objReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", System.Guid.Empty)
            End If


            ' Always False on this path, so the procedure is never limited to payable items from
            ' this form.
            objReport.ReportSQLCommand.Parameters.AddWithValue("@IncludePayableItemsOnly", False)
            objReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", Me.dtpFromDate.Value.Date)
            objReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", Me.dtpToDate.Value.Date)
            objReport.ReportSQLCommand.CommandText = "rptx_TeacherTimeSheet"

        End If

        objReport.RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)
        ' Shows the return date as a two-digit day, an abbreviated month name and a four-digit
        ' year.
        objReport.RunTimeLocalFields.Add("__RequestedDateText", Format(Me.dtpReturnDate.Value, "dd-MMM-yyyy"))

        Dim strReturnAddress As String = curConfiguration.AddressLine1
        ' An empty second line is skipped, but Town and PostCode are always joined with ", ", even
        ' when empty. For example, "1 High St", "", "Town", "PC" gives "1 High St, Town, PC".
        If curConfiguration.AddressLine2 <> "" Then strReturnAddress &= ", " & curConfiguration.AddressLine2
        strReturnAddress &= ", " & curConfiguration.Town
        strReturnAddress &= ", " & curConfiguration.PostCode


        objReport.RunTimeLocalFields.Add("__ReturnAddress", strReturnAddress)


        ' SqlCommand timeouts are in seconds, so a long-running report can take up to ten minutes
        ' before it fails.
        objReport.ReportSQLCommand.CommandTimeout = 600
        ' Makes the CommandText set in either branch be run as a stored procedure name.
        objReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure


        Reports.Add(objReport)
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        ' Picking one teacher shows the teacher combo and hides the staff-type group, and
        ' unticking reverses this, so only one of the two choices is ever visible.
        If Me.chkTeacher.Checked = True Then
            Me.cbxTeacher.Visible = True
            Me.gbxTeacherType.Visible = False
        ElseIf Me.chkTeacher.Checked = False Then
            Me.cbxTeacher.Visible = False
            Me.gbxTeacherType.Visible = True
        End If
    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub dtpFromDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpFromDate.ValueChanged
        ' Sets the end date to the day before the same day next month. For example, 15 Jan gives
        ' 14 Feb, and 31 Jan gives the last day of February minus one. This assignment also fires
        ' dtpToDate_ValueChanged, so the return date moves too.
        Me.dtpToDate.Value = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate(Me.dtpFromDate.Value)))
    End Sub

    Private Sub dtpToDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpToDate.ValueChanged
        ' The return date always follows 7 days after the end date, whether that date was typed in
        ' or set by the start-date cascade.
        Me.dtpReturnDate.Value = DateAdd(DateInterval.Day, 7, CDate(Me.dtpToDate.Value))
    End Sub

    Public Sub RecordCardDisplay(FunctionListID As Integer, dr As DataRow)
        ' Reads the teacher from the row's TeacherID column. Checking the box fires
        ' chkTeacher_CheckedChanged, which shows the combo. The form then opens modally with the
        ' controls left editable, unlike PrintFromRecordCard.
        Me.cbxTeacher.Value = dr("TeacherID")
        Me.chkTeacher.Checked = True
        MyBase.ShowDialog()
    End Sub
End Class
