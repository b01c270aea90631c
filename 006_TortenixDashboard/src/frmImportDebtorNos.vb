Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Sets payers' account numbers from a CSV file of current account number and new account number.
''' </summary>
Public Class frmImportDebtorNos
    Inherits frmProcessBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ImportDebtorNos"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using ofd As New OpenFileDialog
            ofd.Filter = "CSV (Comma Delimited)|*.csv"
            If ofd.ShowDialog = DialogResult.OK Then txtImportFile.Text = ofd.FileName
        End Using
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(txtImportFile.Text)
    End Sub

    Public Overrides Function StartProcess() As Boolean

        If Not IO.File.Exists(txtImportFile.Text) Then
            CoreFunctions.ShowErrorMessage("Please choose the file to import", "Import Payer Account Numbers")
            Return False
        End If

        Dim Lines As String() = IO.File.ReadAllLines(txtImportFile.Text)
        Dim listDebtors As New List(Of tblDebtor)
        Dim NotFound As New System.Text.StringBuilder
        Dim FirstLine As Integer = If(chkHeaderRow.Checked, 1, 0)

        ProgressMaximum = Math.Max(Lines.Length, 1)
        Using oDebtor As New Debtor(Common.ConnectionKey)
            For LineNo As Integer = FirstLine To Lines.Length - 1
                ProgressValue = LineNo + 1
                Dim Values As String() = Lines(LineNo).Split(","c)
                If Values.Length < 2 OrElse Values(0).Trim = "" OrElse Values(1).Trim = "" Then Continue For

                Dim tblDebtor As tblDebtor = oDebtor.GetDebtorByAccountNo(Values(0).Trim)
                If tblDebtor Is Nothing Then
                    NotFound.AppendLine(Values(0).Trim)
                Else
                    tblDebtor.AccountNo = Values(1).Trim
                    listDebtors.Add(tblDebtor)
                End If
            Next

            setStatusText("Saving Account Numbers")
            For Each tblDebtor As tblDebtor In listDebtors
                oDebtor.UpdateDebtor(UpdateContext, tblDebtor)
            Next
        End Using

        ProgressClear()
        If NotFound.Length > 0 Then
            CoreFunctions.ShowMessage(String.Format("{0} payers updated. These account numbers were not found:{1}{2}", listDebtors.Count, vbCrLf, NotFound), "Import Payer Account Numbers")
        Else
            CoreFunctions.ShowMessage(String.Format("Import Complete - {0} payers updated", listDebtors.Count), "Import Payer Account Numbers")
        End If
        Return True

    End Function

End Class
