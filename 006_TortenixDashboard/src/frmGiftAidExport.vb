Imports Tortenix.CoreV4

''' <summary>
''' Exports the gift aid invoice lines and payments of a date range to a workbook, through
''' GiftAid.ExportGiftAidExtract.
''' </summary>
Public Class frmGiftAidExport
    Inherits frmProcessBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GiftAidExport"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        dtpInvoiceFrom.Value = Now.Date.AddYears(-1)
        dtpInvoiceTo.Value = Now.Date
        dtpRegisteredFrom.Value = Now.Date.AddYears(-4)
        dtpRegisteredTo.Value = Now.Date
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        SaveFileDialog.DefaultExt = ".xlsx"
        SaveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        SaveFileDialog.FileName = "GiftAid.xlsx"
        If SaveFileDialog.ShowDialog = DialogResult.OK Then txtOutputFile.Text = SaveFileDialog.FileName
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        If chkGroupMembershipOnly.Checked Then Options.Add("Group Membership Only")
        Options.Add("Invoices " & CDate(dtpInvoiceFrom.Value).ToShortDateString & " - " & CDate(dtpInvoiceTo.Value).ToShortDateString)
        Options.Add("Registered " & CDate(dtpRegisteredFrom.Value).ToShortDateString & " - " & CDate(dtpRegisteredTo.Value).ToShortDateString)
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If txtOutputFile.Text.Trim = "" Then
            CoreFunctions.ShowErrorMessage("Please choose the file to export to", "Gift Aid Export")
            Return False
        End If
        StartCircle()
        bwProcess.RunWorkerAsync(New Object() {chkGroupMembershipOnly.Checked, CDate(dtpInvoiceFrom.Value).Date, CDate(dtpInvoiceTo.Value).Date, CDate(dtpRegisteredFrom.Value).Date, CDate(dtpRegisteredTo.Value).Date, txtOutputFile.Text})
        Return True
    End Function

    Private Sub bwProcess_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwProcess.DoWork
        Dim Args As Object() = CType(e.Argument, Object())
        Try
            Using oGiftAid As New GiftAid(Common.ConnectionKey)
                oGiftAid.ExportGiftAidExtract(CBool(Args(0)), CDate(Args(1)), CDate(Args(2)), CDate(Args(3)), CDate(Args(4)), CStr(Args(5)),
                                              New dsetProgressMaximum(AddressOf setProgressMaximum),
                                              New dsetProgressValue(AddressOf setProgressValue),
                                              New dSetStatusText(AddressOf setStatusText),
                                              New Action(Of Integer)(Sub(Count As Integer) e.Result = Count))
            End Using
        Catch ex As Exception
            e.Result = ex
        End Try
    End Sub

    Private Sub bwProcess_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProcess.RunWorkerCompleted
        Call StopCircle()
        If TypeOf (e.Result) Is Exception Then
            CoreFunctions.ShowErrorMessage(CType(e.Result, Exception).Message, "Gift Aid Export")
        Else
            CoreFunctions.ShowMessage(String.Format("{0} gift aid invoices exported to {1}", e.Result, txtOutputFile.Text), "Gift Aid Export")
        End If
    End Sub

End Class
