Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Imports the external bad debt file. A transaction number already held is amended, a new one is
''' inserted; each line is matched to the payer whose account number is the customer number.
''' </summary>
Public Class frmImportBadDebt
    Inherits frmProcessBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ImportBadDebt"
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
            CoreFunctions.ShowErrorMessage("Please choose the file to import", "Import Bad Debt")
            Return False
        End If

        Dim Lines As String() = IO.File.ReadAllLines(txtImportFile.Text)
        Dim listExisting As List(Of String)
        Dim listInsert As New List(Of tblExternalBadDebt)
        Dim listAmend As New List(Of tblExternalBadDebt)
        Dim BatchNo As Integer = CInt(Format(Now, "yyyyMMdd"))

        Using oBadDebt As New BadDebt(Common.ConnectionKey)
            listExisting = oBadDebt.getExternalBadDebtTrxNos()
        End Using

        ProgressMaximum = Lines.Length
        Using oDebtor As New Debtor(Common.ConnectionKey)
            For LineNo As Integer = 0 To Lines.Length - 1
                ProgressValue = LineNo + 1
                Dim Values As String() = Lines(LineNo).Split(","c)
                ' Lines without eight fields (a heading or blank line) are skipped.
                If Values.Length < 8 OrElse Not IsDate(Values(4)) OrElse Not IsNumeric(Values(6)) Then Continue For

                Dim tblExternalBadDebt As New tblExternalBadDebt
                With tblExternalBadDebt
                    .ExternalBadDebt = Guid.NewGuid
                    .CustomerName = Values(0).Trim
                    .CustomerNumber = Values(1).Trim
                    .ProfileClass = Values(2).Trim
                    .TrxNumber = Values(3).Trim
                    .TrxDate = CDate(Values(4))
                    .LCCAgingBucket = Values(5).Trim
                    .AmountDueOriginal = CDec(Values(6))
                    .AmountDueRemaining = CDec(Values(7))
                    .BatchNo = BatchNo
                    .CreatedDate = Now
                    Dim tblDebtor As tblDebtor = oDebtor.GetDebtorByAccountNo(.CustomerNumber)
                    If tblDebtor IsNot Nothing Then .Debtor = tblDebtor.Debtor
                End With

                If listExisting.Contains(tblExternalBadDebt.TrxNumber) Then
                    tblExternalBadDebt.ModifiedDate = Now
                    listAmend.Add(tblExternalBadDebt)
                Else
                    listInsert.Add(tblExternalBadDebt)
                End If
            Next
        End Using

        setStatusText("Saving Bad Debts")
        Using oBadDebt As New BadDebt(Common.ConnectionKey)
            If listInsert.Count > 0 Then oBadDebt.InsertBadDebtList(UpdateContext, listInsert)
            If listAmend.Count > 0 Then oBadDebt.AmendBadDebtList(UpdateContext, listAmend)
            Dim listAll As New List(Of tblExternalBadDebt)(listInsert)
            listAll.AddRange(listAmend)
            oBadDebt.SetDebtorDate(UpdateContext, listAll)
        End Using

        ProgressClear()
        CoreFunctions.ShowMessage(String.Format("Import Complete - {0} added, {1} amended", listInsert.Count, listAmend.Count), "Import Bad Debt")
        Return True

    End Function

End Class
