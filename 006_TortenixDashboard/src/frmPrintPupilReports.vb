' Builds a pupil report from the stored procedure rptx_PupilReport and then marks each pupil
' provision it returned with report status "P". The constructor fills the teacher and manager
' lists and sets defaults, and the check-box handlers show or hide the control each box goes with.
' DefineReports turns the current control values into SQL parameters and report local fields.
' AfterReportProduced reads the first result table to update status. PrintFromPupil stores one
' provision ID that DefineReports reads, so it must run before the report is defined; it also
' replaces the search criteria with read-only labels.
Imports Tortenix.DataObject

Public Class frmPrintPupilReports
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPupilReports"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTeacher(Me.cbxTeacher)
        ' The lists are filled here, before the form is shown, so their values exist even if their
        ' check boxes are ticked straight away.
        ComboLookup.LookupLineManager(Me.cbxManager)
        TortenixProvisionType1.Display()
        TortenixProvisionType1.AdhocDateRangeRequired = True
        ' "N" is the default print option, and DefineReports sends @ReprintReports True only for
        ' "R", so a fresh form prints without reprinting.
        Me.optPrintOption.Value = "N"
    End Sub

    Private Sub frmPrintReceiptSummary_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()

    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

        ' The combo is shown only while the box is ticked, and DefineReports ignores its value
        ' when the box is clear, so a leftover selection in a hidden combo has no effect.
        If chkTeacher.Checked = True Then
            Me.cbxTeacher.Visible = True
        Else
            Me.cbxTeacher.Visible = False
        End If

    End Sub

    Private Sub chkManager_CheckedChanged(sender As Object, e As EventArgs) Handles chkManager.CheckedChanged

        If chkManager.Checked = True Then
            Me.cbxManager.Visible = True
        Else
            Me.cbxManager.Visible = False
        End If

    End Sub

    Private Sub chkIncludeAttendance_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeAttendance.CheckedChanged

        ' When this box is clear, DefineReports sends "N" for attendance whatever the hidden
        ' option holds.
        If chkIncludeAttendance.Checked = True Then
            Me.optIncludeAttendance.Visible = True
        Else
            Me.optIncludeAttendance.Visible = False
        End If

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means each call leaves exactly one report in the collection rather than
        ' adding to earlier ones.
        Me.Reports.Clear()

        'Create a report object
        Dim Report As New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilReport")

        'Must call the logic to return the data on demand
        With Report.ReportSQLCommand
            .CommandText = "rptx_PupilReport"
            .CommandType = CommandType.StoredProcedure
        End With

        'Add the variable local fields as normal
        Report.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        Report.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
        Report.RunTimeLocalFields.Add("__ReportTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
        Report.RunTimeLocalFields.Add("__ReportBusinessEmail", Tortenix.CoreV4.Common.curConfiguration.EmailAddress)
        Report.RunTimeLocalFields.Add("__ReportTitle", "Pupil Report")
        Report.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddressSingleLine(True))
        Report.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)

        ' The subjects flag comes from the education parameters for the current connection, not
        ' from any control on this form.
        Report.RunTimeLocalFields.Add("__UseSubjects", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseSubjects)

        ' The manager-comments choice reaches the report only as a local field, 1 or 0; the stored
        ' procedure gets no parameter for it.
        If chkIncludeManagerComments.Checked = True Then
            Report.RunTimeLocalFields.Add("__IncludeManagerComments", 1)
        Else
            Report.RunTimeLocalFields.Add("__IncludeManagerComments", 0)
        End If

        ' Each logo key is added even when no logo is configured, with Nothing as its value, so
        ' both image names are always present.
        If ParameterPortal.tblParameterPortal(Tortenix.CoreV4.Common.ConnectionKey).HeaderLogo IsNot Nothing Then
            Report.RunTimeLocalImages.Add("HeaderLogo", ParameterPortal.tblParameterPortal(Tortenix.CoreV4.Common.ConnectionKey).HeaderLogo)
        Else
            Report.RunTimeLocalImages.Add("HeaderLogo", Nothing)
        End If

        If ParameterPortal.tblParameterPortal(Tortenix.CoreV4.Common.ConnectionKey).FooterLogo IsNot Nothing Then
            Report.RunTimeLocalImages.Add("FooterLogo", ParameterPortal.tblParameterPortal(Tortenix.CoreV4.Common.ConnectionKey).FooterLogo)
        Else
            Report.RunTimeLocalImages.Add("FooterLogo", Nothing)
        End If

        'Add any parameters
        If chkTeacher.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If

        If chkManager.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@Manager", cbxManager.Value)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@Manager", Guid.Empty)
        End If

        Report.ReportSQLCommand.Parameters.AddWithValue("@ProvisionPeriod", TortenixProvisionType1.ProvisionPeriod)

        If chk2Parent.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeLetterForParent2", True)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeLetterForParent2", False)
        End If

        ' This field is Nothing unless PrintFromPupil has set it, and then Guid.Empty is sent;
        ' otherwise the one provision ID is sent.
        If m_PupilProvision Is Nothing Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@PupilProvision", Guid.Empty)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@PupilProvision", m_PupilProvision)
        End If


        ' Exam and attendance choices go both to the procedure and to local fields, so the data
        ' and the layout see the same setting.
        If chkExams.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeExamDetails", True)
            Report.RunTimeLocalFields.Add("__IncludeExamDetails", 1)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeExamDetails", False)
            Report.RunTimeLocalFields.Add("__IncludeExamDetails", 0)
        End If

        If chkIncludeAttendance.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeAttendance", Me.optIncludeAttendance.Value)
            Report.RunTimeLocalFields.Add("__IncludeAttendance", Me.optIncludeAttendance.Value)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeAttendance", "N")
            Report.RunTimeLocalFields.Add("__IncludeAttendance", "N")
        End If

        ' Only "R" counts as a reprint; "N" or any other value sends False.
        If Me.optPrintOption.Value = "R" Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@ReprintReports", True)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@ReprintReports", False)
        End If

        Report.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)

        Me.Reports.Add(Report)

    End Sub

    ''' <summary>
    ''' Runs the base handling first, then takes the PupilProvision column of every row in the first
    ''' table; for example, three rows give three GUIDs, all set to "P" in one call, and a provision
    ''' that appears on two rows is added twice.
    ''' </summary>
    Protected Overrides Sub AfterReportProduced(Report As Report)
        MyBase.AfterReportProduced(Report)

        'Identify all of the pupil provisions in the Report and update their report status
        Dim lstPupilProvision As New List(Of Guid)
        For Each DataRow As DataRow In Report.ReportDataSource.tables(0).rows
            lstPupilProvision.Add(DataRow("PupilProvision"))
        Next

        ' The Using block disposes the data object even if the update throws.
        Using data As New PupilTuition(Tortenix.CoreV4.Common.ConnectionKey)
            data.UpdateReportStatusForPupilProvisionList(UpdateContext, lstPupilProvision, "P")
        End Using

    End Sub

    ''' <summary>
    ''' Nullable, so Nothing can mean that no single pupil provision has been chosen.
    ''' </summary>
    Private m_PupilProvision As Guid? = Nothing
    ''' <summary>
    ''' Hides the search criteria and shows the pupil details, then opens the form without waiting
    ''' for it to close.
    ''' </summary>
    Public Sub PrintFromPupil(ByVal PupilProvision As Guid, ByVal PupilName As String, ByVal ActivityDsc As String, ByVal ProvisionPeriodYear As Integer, ByVal ProvisionPeriodDsc As String)
        m_PupilProvision = PupilProvision

        'Display the relevant information strips - nothing required so remove the search criteria
        Me.TortenixProvisionType1.Visible = False
        Me.chkTeacher.Visible = False
        Me.chkManager.Visible = False
        Me.cbxTeacher.Visible = False
        Me.cbxManager.Visible = False
        Me.optPrintOption.Visible = False

        Me.lblPupilName.Visible = True
        Me.lblPupilNameData.Visible = True
        Me.lblActivityDsc.Visible = True
        Me.lblActivityDscData.Visible = True
        Me.lblProvisionPeriodDsc.Visible = True
        Me.lblProvisionPeriodDscData.Visible = True
        Me.lblProvisionPeriodYear.Visible = True
        Me.lblProvisionPeriodYearData.Visible = True


        Me.lblPupilNameData.Text = PupilName
        Me.lblActivityDscData.Text = ActivityDsc
        Me.lblProvisionPeriodDscData.Text = ProvisionPeriodDsc
        ' The Integer year is converted to its string form when it is assigned to Text.
        Me.lblProvisionPeriodYearData.Text = ProvisionPeriodYear

        ' The rows are placed at fixed positions 29 pixels apart (y = 20, 49, 78, 107), with
        ' captions at x = 23 and values at x = 152; the year is placed above the period
        ' description.
        Me.lblPupilName.Location = New Point(23, 20)
        Me.lblPupilNameData.Location = New Point(152, 20)
        Me.lblActivityDsc.Location = New Point(23, 49)
        Me.lblActivityDscData.Location = New Point(152, 49)
        Me.lblProvisionPeriodYear.Location = New Point(23, 78)
        Me.lblProvisionPeriodYearData.Location = New Point(152, 78)
        Me.lblProvisionPeriodDsc.Location = New Point(23, 107)
        Me.lblProvisionPeriodDscData.Location = New Point(152, 107)

        Me.Show()

    End Sub

End Class
