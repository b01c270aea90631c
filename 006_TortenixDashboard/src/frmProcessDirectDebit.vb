' Posts a direct debit run for the current customer from a form built on frmProcessBase. The
' constructor sets the post date picker to today and loads the finance parameters, plus the bank
' record when one is configured. StartProcess stores the chosen date in Postdate and asks the
' ledger for a journal of direct debits. It then allocates debtor balances for each journal line,
' exports the direct debit file and shows it in the grid.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Insight

Public Class frmProcessDirectDebit
    Inherits frmProcessBase

    Private tblBank As DataObject.Models.tblBank
    Private tblParameterFinance As DataObject.Models.tblParameterFinance

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ProcessDirectDebit"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.dtpPostDate.Value = Now.Date

        Me.tblParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)
        Dim UpdSettings As DataObject.UpdateContext = New UpdateContext(Common.CurrenttblUser.UserID, "Process Direct Debits")

        ' BankID is nullable, so tblBank stays Nothing when the finance parameters name no bank.
        If Me.tblParameterFinance.BankID IsNot Nothing Then
            Using objBank As Bank = New Bank(Common.ConnectionKey)
                Me.tblBank = objBank.GetBank(Me.tblParameterFinance.BankID.Value)
            End Using
        End If

    End Sub

    Private Sub frmProgressGroupMembers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Postdate As DateTime

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        ' The option line shows the picker's date as a two-digit day, an abbreviated month name
        ' and a four-digit year.
        Options.Add(String.Format("Post date : {0}", Format(Me.dtpPostDate.Value, "dd-MMM-yyyy")))
    End Sub

    Public Overrides Function StartProcess() As Boolean

        Dim objSetStatusTex As dSetStatusText = New dSetStatusText(AddressOf setStatusText)
        Dim objProgressMax As dsetProgressMaximum = New dsetProgressMaximum(AddressOf setProgressMaximum)
        Dim objSetProgress As dsetProgressValue = New dsetProgressValue(AddressOf setProgressValue)

        ' The time part is dropped, so the ledger, allocation and export calls all get midnight of
        ' the chosen day.
        Postdate = Me.dtpPostDate.Value.Date

        objSetStatusTex.DynamicInvoke("Getting Direct Debits to Process...")

        ' FIND ALL DIRECT DEBITS TO POST
        Dim DDJournal As DataObject.Models.tblJournal
        Using objPubLed As New Ledger(Common.ConnectionKey)
            DDJournal = objPubLed.ProcessDirectDebits(Common.CurrentCustomer.CustomerNo, Me.Postdate, Me.tblParameterFinance, Me.UpdateContext)
            ' A Nothing journal skips every message and the export, and the method still returns
            ' True.
            If DDJournal IsNot Nothing Then
                If DDJournal.tblJournalLines.Count = 0 Then
                    CoreFunctions.ShowMessage("There are no Direct Debits to Process", "Process Direct Debits")
                Else
                    objProgressMax.DynamicInvoke(DDJournal.tblJournalLines.Count)

                    Dim i As Integer
                    ' The counter i drives the display, so with 12 lines the status reads 1/12
                    ' through 12/12 and the progress bar ends at its maximum of 12.
                    For Each jLine As DataObject.Models.tblJournalLine In DDJournal.tblJournalLines
                        i += 1
                        objSetStatusTex.DynamicInvoke(String.Format("Allocating Direct Debits to Debtors Ledger {0}/{1} ...", i, DDJournal.tblJournalLines.Count))
                        objSetProgress.DynamicInvoke(i)

                        ' Balances are allocated as at the day after the post date: a post date of
                        ' day D gives D+1.
                        objPubLed.AllocateDebtorLedgerBalances(jLine.AccountNo, Me.Postdate.AddDays(1), Me.UpdateContext)

                    Next


                    objSetStatusTex.DynamicInvoke("Processing Direct Debits...")


                    ' Only export failures are caught here. The user sees the message and still
                    ' gets "Process Complete", and nothing here reverses the posting and
                    ' allocation above.
                    Try
                        Dim Dtable As DataTable = New DataTable()

                        Using objDebtor As New Debtor(Common.ConnectionKey)
                            ' The export gets its own delegates bound to the same status and
                            ' progress handlers, so it drives the same status text and progress
                            ' bar.
                            Dtable = objDebtor.ExportDirectDebitFile(DDJournal, Postdate, New dSetStatusText(AddressOf setStatusText), New dsetProgressValue(AddressOf setProgressValue), New dsetProgressMaximum(AddressOf setProgressMaximum))
                        End Using

                        Me.dgDD.DataSource = Dtable

                        CoreFunctions.ShowMessage(String.Format("Export Complete - {0} records exported", Dtable.Rows.Count()), "Export To Excel")

                        setStatusText("Export Complete")

                    Catch ex As Exception
                        setStatusText("")
                        CoreFunctions.ShowMessage("The export failed with the following issue - " + ex.Message, "Export To Excel")

                    End Try

                    CoreFunctions.ShowMessage("Process Complete", "Process Direct Debits")
                End If
            End If

        End Using

        ' True is returned whenever no exception escapes, including when there was nothing to
        ' process.
        Return True

    End Function


End Class
