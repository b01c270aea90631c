Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Imports payer payment files from a folder (Finance.ImportDebtorPayment) and turns the imported
''' batches into receipts (Finance.ProcessDebtorPayment).
''' </summary>
Public Class frmDebtorPaymentInterface
    Inherits frmProcessBase

    Private m_listPaymentInterface As New List(Of tblDebtorPaymentInterface)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ImportPayerBilling"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        txtImportFolder.Text = Common.curConfiguration.SharedLocation
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
        LoadPaymentInterface()
    End Sub

    Private Sub LoadPaymentInterface()
        Using oDebtor As New Debtor(Common.ConnectionKey)
            m_listPaymentInterface = oDebtor.GetDebtorPaymentInterface(Guid.Empty, chkIncludeProcessed.Checked)
        End Using
        dgPaymentInterface.DataSource = m_listPaymentInterface
    End Sub

    Private Sub chkIncludeProcessed_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeProcessed.CheckedChanged
        LoadPaymentInterface()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        FolderBrowserDialog1.SelectedPath = txtImportFolder.Text
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then txtImportFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            setStatusText("Importing Payment Files")
            Dim ImportContext As New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
            Dim listImported As New List(Of tblDebtorPaymentInterface)
            Dim Errors As String = Finance.ImportDebtorPayment(Common.ConnectionKey, ImportContext, Connector.ConnectorSharedData.curConnection.TortenixCustomerNo, txtImportFolder.Text, listImported)
            If Errors <> "" Then CoreFunctions.ShowErrorMessage(Errors, "Import Payer Payments")
            setStatusText(String.Format("{0} payment files imported", listImported.Count))
            LoadPaymentInterface()
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Import Payer Payments")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Processes every listed batch that has not been processed yet.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        Dim listToProcess As List(Of tblDebtorPaymentInterface) = m_listPaymentInterface.Where(Function(O) O.ProcessedDate Is Nothing).ToList
        If listToProcess.Count = 0 Then
            CoreFunctions.ShowMessage("There are no imported payments waiting to be processed", "Import Payer Payments")
            Return False
        End If

        Dim Errors As String = Finance.ProcessDebtorPayment(Common.ConnectionKey, UpdateContext, listToProcess,
                                                            New dsetProgressMaximum(AddressOf setProgressMaximum),
                                                            New dsetProgressValue(AddressOf setProgressValue),
                                                            New dSetStatusText(AddressOf setStatusText))
        If Errors <> "" Then
            CoreFunctions.ShowErrorMessage(Errors, "Import Payer Payments")
        Else
            CoreFunctions.ShowMessage("Process Complete", "Import Payer Payments")
        End If
        LoadPaymentInterface()
        Return Errors = ""

    End Function

End Class
