''' <summary>
''' Allocates outstanding ledger balances for every debtor with outstanding ledger items, up to a
''' chosen date, as a process run through the base form. StartProcess fetches and sorts the debtor
''' IDs, then allocates each in turn through one Ledger object, recording per-debtor failures
''' instead of stopping. It keeps the failures in a field that ProcessComplete reads to build its
''' closing message.
''' </summary>
Public Class frmAllocateDebtorTransactions
    Inherits frmProcessBase

    ''' <summary>
    ''' Set at the end of StartProcess; while Nothing, ProcessComplete reports no errors.
    ''' </summary>
    Private m_AllocationErrors As Generic.List(Of DebtorError)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "AllocateDebtorTransactions"
    End Sub

    Public Overrides Function StartProcess() As Boolean

        Dim Counter As Integer = 1
        Dim DebtorID As Guid = Guid.Empty
        ' The wait cursor stays until ProcessComplete restores it.
        Me.Cursor = Cursors.WaitCursor

        ProgressStart("Allocating Debtor Transactions", True)

        Dim DebtorIDs As Generic.List(Of Guid)

        Dim LedgerAllocationErrors As Generic.List(Of DebtorError)

        Using DebtorObject As New Debtor(Tortenix.CoreV4.Common.ConnectionKey)
            DebtorIDs = DebtorObject.GetDebtorIDsWithOutstandingLedgerItems()
        End Using

        ProgressMaximum = DebtorIDs.Count


        ' Sorting fixes the processing order, so error numbers refer to the same debtors on each
        ' run.
        DebtorIDs.Sort()

        LedgerAllocationErrors = New Generic.List(Of DebtorError)

        Using LedgerObject As New Ledger(Tortenix.CoreV4.Common.ConnectionKey)
            For Each CurrentID As Guid In DebtorIDs

                Try
                    DebtorID = CurrentID
                    ' The picked date plus one day is passed, so choosing the 5th sends the 6th.
                    LedgerObject.AllocateDebtorLedgerBalances(CurrentID, CDate(dtpUntilDate.Value).AddDays(1), UpdateContext)
                    StatusText = String.Format("Allocating Debtor {0}/{1}", Counter, ProgressMaximum)
                    ProgressValue = Counter
                Catch ex As Exception
                    ' Counter is the debtor's position in the sorted list; progress and status are
                    ' not advanced for a failed debtor.
                    LedgerAllocationErrors.Add(New DebtorError With {.Number = Counter, .ErrorMessage = ex.Message, .Debtor = DebtorID})
                End Try
                Counter += 1
            Next
        End Using

        m_AllocationErrors = LedgerAllocationErrors

        ' Returns False when any debtor failed.
        Return LedgerAllocationErrors.Count = 0
    End Function

    Public Overrides Sub ProcessComplete(ByVal result As Boolean)
        Dim Message As String = "Allocation Complete"
        If m_AllocationErrors IsNot Nothing AndAlso m_AllocationErrors.Count > 0 Then
            Message = String.Format("Allocation completed with {0} error(s):", m_AllocationErrors.Count)
            For Each Item As DebtorError In m_AllocationErrors
                Message &= vbCrLf & String.Format("{0}: {1} - {2}", Item.Number, Item.Debtor, Item.ErrorMessage)
            Next
        End If
        Tortenix.CoreV4.CoreFunctions.ShowMessage(Message, "Manage Ledger")
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As System.Collections.Generic.List(Of String))
        ' The date is shown as day, abbreviated month and four-digit year.
        Options.Add(String.Format("Allocate until {0}", Format(dtpUntilDate.Value, "dd-MMM-yyyy")))
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtpUntilDate.Value = Now.Date
    End Sub

End Class
