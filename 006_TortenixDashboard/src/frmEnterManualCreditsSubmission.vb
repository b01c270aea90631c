Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Enters a manual credit as a submission for authorisation: the payer, header and lines are saved
''' as a credit submission, which frmDLCreditAuthorisation raises as a credit or rejects.
''' </summary>
Public Class frmEnterManualCreditsSubmission
    Inherits frmConfirmBase

    Private m_tblDLCreditSubmission As tblDLCreditSubmission

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterManualCreditSubmission"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ComboLookup.LookupBillingPeriod(cbxBillingPeriod)
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
        ComboLookup.LookupCreditReason(cbxCreditReason)
    End Sub

    Public Sub Display()
        NewSubmission()
        Show()
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub NewSubmission()
        m_tblDLCreditSubmission = New tblDLCreditSubmission
        m_tblDLCreditSubmission.StartTrackingAll()
        txtAccountNo.Text = ""
        lblPayerName.Text = ""
        dtpCreditDate.Value = Now.Date
        txtCreditHeading.Text = ""
        txtRequestReason.Text = ""
        ShowLines()
        Modified = False
    End Sub

    Private Sub ShowLines()
        dgCreditLines.DataSource = Nothing
        dgCreditLines.DataSource = m_tblDLCreditSubmission.tblDLCreditLineSubmissions.ToList
        lblTotal.Text = String.Format("Total {0:C}", m_tblDLCreditSubmission.tblDLCreditLineSubmissions.Sum(Function(O) O.GoodsValue + O.VatValue))
    End Sub

    Private Sub btnFindPayer_Click(sender As Object, e As EventArgs) Handles btnFindPayer.Click
        Using oDebtor As New Debtor(Common.ConnectionKey)
            Dim tblDebtor As tblDebtor = oDebtor.GetDebtorByAccountNo(txtAccountNo.Text.Trim)
            If tblDebtor Is Nothing Then
                CoreFunctions.ShowInformation("No payer has the account number " & txtAccountNo.Text, "Enter Manual Credit Submission")
                Return
            End If
            m_tblDLCreditSubmission.Debtor = tblDebtor.Debtor
            lblPayerName.Text = oDebtor.GetDebtorName(tblDebtor.Debtor)
        End Using
        Modified = True
    End Sub

    Private Sub btnAddLine_Click(sender As Object, e As EventArgs) Handles btnAddLine.Click
        Dim tblDLCreditLineSubmission As New tblDLCreditLineSubmission
        tblDLCreditLineSubmission.TransID = m_tblDLCreditSubmission.TransID
        tblDLCreditLineSubmission.TransLineNo = CShort(m_tblDLCreditSubmission.tblDLCreditLineSubmissions.Count + 1)
        EditLine(tblDLCreditLineSubmission, True)
    End Sub

    Private Sub btnEditLine_Click(sender As Object, e As EventArgs) Handles btnEditLine.Click
        If dgCreditLines.ActiveRow Is Nothing Then Exit Sub
        EditLine(CType(dgCreditLines.ActiveRow.ListObject, tblDLCreditLineSubmission), False)
    End Sub

    Private Sub EditLine(ByVal tblDLCreditLineSubmission As tblDLCreditLineSubmission, ByVal IsNew As Boolean)
        Dim frmLine As New frmEnterManualCreditLineSubmission
        ' The line form raises the event only when its changes are applied.
        AddHandler frmLine.CreditLineSubmissionModifed, Sub(Line As tblDLCreditLineSubmission)
                                                             If IsNew Then m_tblDLCreditSubmission.tblDLCreditLineSubmissions.Add(Line)
                                                             Modified = True
                                                         End Sub
        frmLine.Display(tblDLCreditLineSubmission)
        ShowLines()
    End Sub

    Private Sub btnRemoveLine_Click(sender As Object, e As EventArgs) Handles btnRemoveLine.Click
        If dgCreditLines.ActiveRow Is Nothing Then Exit Sub
        m_tblDLCreditSubmission.tblDLCreditLineSubmissions.Remove(CType(dgCreditLines.ActiveRow.ListObject, tblDLCreditLineSubmission))
        ' The remaining lines are numbered again from 1.
        Dim LineNo As Short = 0
        For Each Line As tblDLCreditLineSubmission In m_tblDLCreditSubmission.tblDLCreditLineSubmissions
            LineNo += 1S
            Line.TransLineNo = LineNo
        Next
        ShowLines()
        Modified = True
    End Sub

    Public Overrides Sub Confirm()

        If m_tblDLCreditSubmission.Debtor = Guid.Empty Then
            CoreFunctions.ShowErrorMessage("Please find the payer to credit", "Enter Manual Credit Submission")
            Return
        ElseIf Not TypeOf cbxBillingPeriod.Value Is Guid OrElse Not TypeOf cbxInvoiceSet.Value Is Guid Then
            CoreFunctions.ShowErrorMessage("Please select the billing period and invoice set", "Enter Manual Credit Submission")
            Return
        ElseIf m_tblDLCreditSubmission.tblDLCreditLineSubmissions.Count = 0 Then
            CoreFunctions.ShowErrorMessage("Please add the lines to credit", "Enter Manual Credit Submission")
            Return
        End If

        Try
            Using oDLCreditSubmission As New DLCreditSubmission(Common.ConnectionKey)
                With m_tblDLCreditSubmission
                    .TransDate = CDate(dtpCreditDate.Value).Date
                    .BillingPeriod = CType(cbxBillingPeriod.Value, Guid)
                    .InvoiceSetID = CType(cbxInvoiceSet.Value, Guid)
                    If TypeOf cbxCreditReason.Value Is Guid Then .CreditReason = CType(cbxCreditReason.Value, Guid)
                    .CreditHeading = txtCreditHeading.Text
                    .RequestReason = txtRequestReason.Text
                    .RequestedBy = Common.CurrenttblUser.UserID
                    .TransValue = .tblDLCreditLineSubmissions.Sum(Function(O) O.GoodsValue + O.VatValue)
                    .PrintRequired = True
                    .SubmissionStatus = frmDLCreditAuthorisation.StatusSubmitted
                    ' The submission number is taken only when the submission is saved.
                    .CreditSubmissionNo = oDLCreditSubmission.GetDLGetNextCreditSubmissionNo(0)
                End With
                oDLCreditSubmission.UpdateDLCreditSubmission(New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey), m_tblDLCreditSubmission)
            End Using
            CoreFunctions.ShowMessage(String.Format("Credit submission {0} saved for authorisation", m_tblDLCreditSubmission.CreditSubmissionNo), "Enter Manual Credit Submission")
            MyBase.Confirm()
            NewSubmission()
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Enter Manual Credit Submission")
        End Try

    End Sub

End Class
