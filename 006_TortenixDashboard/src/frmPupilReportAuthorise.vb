Imports Tortenix.DataObject
''' <summary>
''' Lists the pupil reports of a provision period that wait for one line manager's authorisation,
''' and authorises the rows chosen (or all).
''' </summary>
Public Class frmPupilReportAuthorise

    Private m_LineManager As Guid
    Private m_Reports As New List(Of dtoTeacherReport)

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "PupilReportAuthorise"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With nothing to authorise the user is told so and the form is disposed; the caller then
    ''' shows nothing.
    ''' </summary>
    Public Sub Display(ByVal ProvisionPeriod As Guid, ByVal LineManager As Guid)
        m_LineManager = LineManager
        Using db As New PupilTuition(CoreV4.Common.ConnectionKey)
            For Each PupilProvision As Guid In db.GetPupilProvisionIdListForAuthorisation(ProvisionPeriod, LineManager)
                m_Reports.Add(db.GetPupilReportForAuthorisation(PupilProvision))
            Next
        End Using

        If m_Reports.Count = 0 Then
            CoreV4.CoreFunctions.ShowInformation("There are no reports waiting for authorisation", "Report Review")
            Me.Dispose()
            Exit Sub
        End If

        lblPeriod.Text = String.Format("{0} reports waiting for authorisation", m_Reports.Count)
        dgReports.DataSource = m_Reports
    End Sub

    Private Sub btnAuthorise_Click(sender As Object, e As EventArgs) Handles btnAuthorise.Click
        ' The selected rows are authorised; with none selected, every report listed is.
        Dim ToAuthorise As New List(Of dtoTeacherReport)
        For Each Row In dgReports.Selected.Rows
            ToAuthorise.Add(CType(Row.ListObject, dtoTeacherReport))
        Next
        If ToAuthorise.Count = 0 Then ToAuthorise.AddRange(m_Reports)

        Using db As New ReportMaster(CoreV4.Common.ConnectionKey)
            For Each Report In ToAuthorise
                db.AuthoriseReport(m_LineManager, Report.tblPupilProvision.PupilProvision)
                m_Reports.Remove(Report)
            Next
        End Using

        Me.DialogResult = DialogResult.OK
        If m_Reports.Count = 0 Then
            Me.Close()
        Else
            lblPeriod.Text = String.Format("{0} reports waiting for authorisation", m_Reports.Count)
            dgReports.DataSource = Nothing
            dgReports.DataSource = m_Reports
        End If
    End Sub

End Class
