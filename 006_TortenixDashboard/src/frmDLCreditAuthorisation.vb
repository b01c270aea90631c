Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Lists the credit submissions waiting for authorisation. Authorising one raises the credit (with
''' the next credit number) from the submission and its lines; rejecting one closes it unraised.
''' </summary>
Public Class frmDLCreditAuthorisation
    Inherits frmConfirmBase

    ' Submission states, as frmEnterManualCreditsSubmission writes them.
    Friend Const StatusSubmitted As String = "S"
    Friend Const StatusAuthorised As String = "A"
    Friend Const StatusRejected As String = "R"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CreditAuthorisation"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub Display()
        Show()
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
        LoadSubmissions()
    End Sub

    Private Sub LoadSubmissions()
        Using oDLCreditSubmission As New DLCreditSubmission(Common.ConnectionKey)
            dgSubmissions.DataSource = oDLCreditSubmission.GetDLCreditSubmissionList().Where(Function(O) O.SubmissionStatus = StatusSubmitted).ToList
        End Using
    End Sub

    Private Function SelectedSubmission() As tblDLCreditSubmission
        If dgSubmissions.ActiveRow Is Nothing Then
            CoreFunctions.ShowInformation("Please select a credit submission from the list.", "Credit Authorisation")
            Return Nothing
        End If
        ' The full submission, with its lines, is read again before it is changed.
        Using oDLCreditSubmission As New DLCreditSubmission(Common.ConnectionKey)
            Return oDLCreditSubmission.GetDLCreditSubmission(CType(dgSubmissions.ActiveRow.ListObject, tblDLCreditSubmission).TransID)
        End Using
    End Function

    Private Sub btnAuthorise_Click(sender As Object, e As EventArgs) Handles btnAuthorise.Click
        Dim tblDLCreditSubmission As tblDLCreditSubmission = SelectedSubmission()
        If tblDLCreditSubmission Is Nothing Then Exit Sub
        Try
            Dim UpdateContext As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
            Dim tblDLCredit As New tblDLCredit
            tblDLCredit.StartTrackingAll()
            With tblDLCredit
                .TransDate = tblDLCreditSubmission.TransDate
                .BillingPeriod = tblDLCreditSubmission.BillingPeriod
                .TransValue = tblDLCreditSubmission.TransValue
                .OrderNo = tblDLCreditSubmission.OrderNo
                .PrintRequired = tblDLCreditSubmission.PrintRequired
                .FootNotes = tblDLCreditSubmission.FootNotes
                .CreditHeading = tblDLCreditSubmission.CreditHeading
                .Debtor = tblDLCreditSubmission.Debtor
                .InvoiceTransID = tblDLCreditSubmission.InvoiceTransID
                .InvoiceSetID = tblDLCreditSubmission.InvoiceSetID
                If tblDLCreditSubmission.CreditReason.HasValue Then .CreditReason = tblDLCreditSubmission.CreditReason.Value
                For Each SubmissionLine As tblDLCreditLineSubmission In tblDLCreditSubmission.tblDLCreditLineSubmissions
                    Dim tblDLCreditLine As New tblDLCreditLine
                    tblDLCreditLine.TransId = .TransID
                    tblDLCreditLine.TransLineNo = SubmissionLine.TransLineNo
                    tblDLCreditLine.SourceType = SubmissionLine.SourceType
                    tblDLCreditLine.SourceID = SubmissionLine.SourceID
                    tblDLCreditLine.VATCode = SubmissionLine.Vatcode
                    tblDLCreditLine.VatRate = SubmissionLine.VatRate
                    tblDLCreditLine.GoodsValue = SubmissionLine.GoodsValue
                    tblDLCreditLine.VatValue = SubmissionLine.VatValue
                    tblDLCreditLine.Narrative = SubmissionLine.Narrative
                    tblDLCreditLine.LedgerCodeID = SubmissionLine.LedgerCodeID
                    tblDLCreditLine.Funding = SubmissionLine.Funding
                    tblDLCreditLine.Department = SubmissionLine.Department
                    .tblDLCreditLines.Add(tblDLCreditLine)
                Next
            End With

            Using oDLCredit As New DLCredit(Common.ConnectionKey)
                ' The credit number is taken only when the credit is raised.
                tblDLCredit.TransNo = oDLCredit.GetDLGetNextCreditNo(0)
                oDLCredit.UpdateDLCredit(UpdateContext, tblDLCredit)
            End Using

            With tblDLCreditSubmission
                .CreditTransID = tblDLCredit.TransID
                .AuthorisedDate = Now
                .AuthorisedBy = Common.CurrenttblUser.UserID
                .SubmissionStatus = StatusAuthorised
            End With
            Using oDLCreditSubmission As New DLCreditSubmission(Common.ConnectionKey)
                oDLCreditSubmission.UpdateDLCreditSubmission(UpdateContext, tblDLCreditSubmission)
            End Using

            CoreFunctions.ShowMessage(String.Format("Credit {0} raised", tblDLCredit.TransNo), "Credit Authorisation")
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Credit Authorisation")
        End Try
        LoadSubmissions()
    End Sub

    Private Sub btnReject_Click(sender As Object, e As EventArgs) Handles btnReject.Click
        Dim tblDLCreditSubmission As tblDLCreditSubmission = SelectedSubmission()
        If tblDLCreditSubmission Is Nothing Then Exit Sub
        If Not CoreFunctions.Question("Reject credit submission " & tblDLCreditSubmission.CreditSubmissionNo & "?", "Credit Authorisation") Then Exit Sub
        Try
            With tblDLCreditSubmission
                .AuthorisedDate = Now
                .AuthorisedBy = Common.CurrenttblUser.UserID
                .SubmissionStatus = StatusRejected
            End With
            Using oDLCreditSubmission As New DLCreditSubmission(Common.ConnectionKey)
                oDLCreditSubmission.UpdateDLCreditSubmission(New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey), tblDLCreditSubmission)
            End Using
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Credit Authorisation")
        End Try
        LoadSubmissions()
    End Sub

End Class
