''' <summary>
''' A print form that validates an academic year plus up to four optional filters (area, sector,
''' faculty, teacher) and queues one report fed by a stored procedure. Each filter checkbox shows or
''' hides its combo, and the constructor hides the checkboxes for dimensions switched off in the
''' education parameters. DefineReports turns the chosen values into named SQL parameters, sending 0
''' for any filter whose checkbox is off. RecordCardDisplay opens the form modally with a teacher
''' already chosen.
''' </summary>
Public Class frmPrintTeacherAnnualSummary
    Inherits Tortenix.Dashboard.frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Schedule"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call ComboLookup.LookupTeacher(Me.cbxTeacher)
        ' All combos are filled before any visibility rules run, so a filter made visible later
        ' already has its items.
        Call ComboLookup.LookupDepartment(Me.cbxSector)
        Call ComboLookup.LookupArea(Me.cbxArea)
        Call ComboLookup.LookupFaculty(Me.cbxFaculty)
        Call ComboLookup.LookupYears(Me.cbxAcademicYear)

        ' Hiding the checkbox means the user cannot turn this filter on, so it stays out of the
        ' report unless its checkbox is already checked.
        If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea = False) Then
            Me.chkArea.Visible = False
        End If
        If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment = False) Then
            Me.chkSector.Visible = False
        End If
        If (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFaculty = False) Then
            Me.chkFaculty.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The combo is visible only while its checkbox is checked; the sector, faculty and area
    ''' handlers below follow the same rule.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTeacher.CheckedChanged

        If Me.chkTeacher.Checked = True Then
            Me.cbxTeacher.Visible = True
        Else
            Me.cbxTeacher.Visible = False
        End If

    End Sub

    Private Sub chkSector_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSector.CheckedChanged

        If Me.chkSector.Checked = True Then
            Me.cbxSector.Visible = True
        Else
            Me.cbxSector.Visible = False
        End If

    End Sub

    Private Sub chkFaculty_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFaculty.CheckedChanged

        If Me.chkFaculty.Checked = True Then
            Me.cbxFaculty.Visible = True
        Else
            Me.cbxFaculty.Visible = False
        End If

    End Sub

    Private Sub chkArea_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkArea.CheckedChanged

        If Me.chkArea.Checked = True Then
            Me.cbxArea.Visible = True
        Else
            Me.cbxArea.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs checks in a fixed order: year first, then area, faculty, sector and teacher. The first
    ''' failure shows a message and returns before Reports is touched, so an invalid form leaves the
    ''' previous report list in place.
    ''' </summary>
    Protected Overrides Sub DefineReports()

        If (Me.cbxAcademicYear.Value Is Nothing) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an academic year", "Print Teacher Annual Summary")
            Exit Sub
        End If

        ' An optional filter is checked only when its box is ticked; an unticked filter with an
        ' empty combo passes.
        If (Me.chkArea.Checked = True AndAlso Me.cbxArea.Value Is Nothing) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an area", "Print Teacher Annual Summary")
            Exit Sub
        End If

        If (Me.chkFaculty.Checked = True AndAlso Me.cbxFaculty.Value Is Nothing) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a faculty", "Print Teacher Annual Summary")
            Exit Sub
        End If

        If (Me.chkSector.Checked = True AndAlso Me.cbxSector.Value Is Nothing) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a sector", "Print Teacher Annual Summary")
            Exit Sub
        End If

        If (Me.chkTeacher.Checked = True AndAlso Me.cbxTeacher.Value Is Nothing) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Teacher Annual Summary")
            Exit Sub
        End If

        ' Clearing first means repeated prints replace the queued report rather than adding
        ' another.
        Me.Reports.Clear()

        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "Annualsummary")
        rpt.ReportSQLCommand.Parameters.AddWithValue("@AcademicYear", Me.cbxAcademicYear.Value)

        ' For example, with chkArea unchecked @Area is sent as 0; when checked with area 7
        ' selected, @Area is 7.
        If Me.chkArea.Checked = True Then
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Area", Me.cbxArea.Value)
        Else
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Area", 0)
        End If

        If Me.chkSector.Checked = True Then
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Sector", Me.cbxSector.Value)
        Else
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Sector", 0)
        End If

        If Me.chkFaculty.Checked = True Then
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Faculty", Me.cbxFaculty.Value)
        Else
            rpt.ReportSQLCommand.Parameters.AddWithValue("@Faculty", 0)
        End If

        If Me.chkTeacher.Checked = True Then
            rpt.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Me.cbxTeacher.Value)
        Else
            rpt.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", 0)
        End If

        ' With CommandType set to StoredProcedure, the parameters above are matched to the
        ' procedure by name.
        rpt.ReportSQLCommand.CommandText = "rptx_TeacherContrac"
        rpt.ReportSQLCommand.CommandType = System.Data.CommandType.StoredProcedure
        Me.Reports.Add(rpt)

    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        MyBase.InitialiseFunction()
    End Sub
    ''' <summary>
    ''' Sets the teacher before checking the box, and checking it raises chkTeacher_CheckedChanged,
    ''' which shows cbxTeacher if it was hidden. ShowDialog then blocks until the form closes.
    ''' </summary>
    Public Sub RecordCardDisplay(FunctionListID As Integer, dr As DataRow)
        Me.cbxTeacher.Value = dr("TeacherID")
        Me.chkTeacher.Checked = True
        Me.ShowDialog()
    End Sub

End Class
