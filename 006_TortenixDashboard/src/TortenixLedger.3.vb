' Summarises every row of vw_LedgerList into a new LedgerBalances. Each row adds to the running
' total and allocated sums, falls into one outstanding bucket by status, type and age, and may
' move the latest invoice or receipt date forward.
Partial Public Class TortenixLedger
    Inherits System.Windows.Forms.UserControl


    Public Function CalculateBalances() As LedgerBalances
        Dim balances As LedgerBalances = New LedgerBalances
        ' These flags stay True unless some row moves the matching date forward.
        balances.isLastInvoiceDateNull = True
        balances.isLastReceiptDateNull = True

        For Each item In vw_LedgerList
            Dim dl As Tortenix.DataObject.Models.vw_DebtorsLedger = item

            balances.TotalBalance += dl.TransValue
            ' Only the first matching branch applies. Disputed rows win over everything else. An
            ' invoice with TransValue 100, PaidValue -40 and Age 1 adds 60 to Month1Balance. A
            ' non-invoice row whose PaidValue exactly cancels its TransValue matches no branch.
            If dl.Status = "D" Then
                balances.DisputedBalance += (dl.TransValue + dl.PaidValue)
            ElseIf dl.TransValue <> -dl.PaidValue AndAlso dl.TransType <> InvoiceType Then
                balances.UnallocBalance += (dl.TransValue + dl.PaidValue)
            ElseIf dl.Age = 0 AndAlso dl.TransType = InvoiceType Then
                balances.Month0Balance += (dl.TransValue + dl.PaidValue)
            ElseIf dl.Age = 1 AndAlso dl.TransType = InvoiceType Then
                balances.Month1Balance += (dl.TransValue + dl.PaidValue)
            ElseIf dl.Age = 2 AndAlso dl.TransType = InvoiceType Then
                balances.Month2Balance += (dl.TransValue + dl.PaidValue)
            ElseIf dl.Age > 2 AndAlso dl.TransType = InvoiceType Then
                balances.PreviousBalance += (dl.TransValue + dl.PaidValue)
            End If

            ' Every row contributes here, whether or not it was bucketed above.
            balances.Allocated += dl.PaidValue

            ' AllocationType decides which TransType counts as an invoice for LastInvoiceDate: 110
            ' when it equals 127, otherwise 210. Receipts use 520 in both cases.
            If AllocationType = 127 Then
                Select Case item.TransType
                    Case 110
                        If dl.TransDate > balances.LastInvoiceDate Then
                            balances.LastInvoiceDate = item.TransDate
                            balances.isLastInvoiceDateNull = False
                        End If
                    Case 520
                        If dl.TransDate > balances.LastReceiptDate Then
                            balances.LastReceiptDate = item.TransDate
                            balances.isLastReceiptDateNull = False
                        End If
                End Select

            Else
                Select Case item.TransType
                    Case 210
                        If dl.TransDate > balances.LastInvoiceDate Then
                            balances.LastInvoiceDate = item.TransDate
                            balances.isLastInvoiceDateNull = False
                        End If
                    Case 520
                        If dl.TransDate > balances.LastReceiptDate Then
                            balances.LastReceiptDate = item.TransDate
                            balances.isLastReceiptDateNull = False
                        End If
                End Select
            End If
        Next

        Return balances
    End Function

End Class
