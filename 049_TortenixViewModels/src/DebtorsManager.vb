''' <summary>
''' Turns integer transaction type codes into display text. TransTypeAbbrv maps each code to a fixed
''' three-letter string. TransTypeDsc maps each code to a description from
''' Language.GetLanguageString, passing a resource key and English fallback text. Both recognise the
''' same 27 codes and return an empty string for any other code, so callers get "" rather than an
''' exception.
''' </summary>
Public Class DebtorsManager

    ''' <summary>
    ''' Codes are matched exactly, so 111 or a negative code falls through to the empty string; for
    ''' example, 620 returns "CHQ".
    ''' </summary>
    Public Shared Function TransTypeAbbrv(TransType As Integer) As String
        Select Case TransType
            Case 110
                Return ("SIN")
            Case 120
                Return ("SCR")
            Case 210
                Return ("PIN")
            Case 220
                Return ("PCR")
            Case 310
                Return ("GRN")
            Case 320
                Return ("GRS")
            Case 330
                Return ("SAI")
            Case 340
                Return ("SAO")
            Case 350
                Return ("STF")
            Case 510
                Return ("CRC")
            Case 520
                Return ("PSL")
            Case 530
                Return ("BDT")
            Case 540
                Return ("BIR")
            Case 550
                Return ("DCP")
            Case 560
                Return ("RFD")
            Case 570
                Return ("REC")
            Case 580
                Return ("DCR")
            Case 610
                Return ("CPD")
            Case 620
                Return ("CHQ")
            Case 630
                Return ("BCT")
            Case 640
                Return ("BIP")
            Case 650
                Return ("CCP")
            Case 660
                Return ("BCH")
            Case 670
                Return ("RRC")
            Case 680
                Return ("CCR")
            Case 810
                Return ("JNL")
            Case 900
                Return ("PSA")
        End Select

        ' Reached for any code not listed above, such as 0 or 999, giving an empty abbreviation.
        Return ("")

    End Function

    ''' <summary>
    ''' isNegative is optional and changes the result only for 520, and every other code ignores it.
    ''' This method keeps no cache, so each call goes back to Language.GetLanguageString.
    ''' </summary>
    Public Shared Function TransTypeDsc(TransType As Integer, Optional isNegative As Boolean = False) As String
        Select Case TransType
            Case 110
                ' For 110 and 120 the keys are SalesInvoices and SalesAdjustments, while the
                ' English texts read Fee Applied and Reduction in Fee.
                Return (Language.GetLanguageString("SalesInvoices", "Fee Applied"))
            Case 120
                Return (Language.GetLanguageString("SalesAdjustments", "Reduction in Fee"))
            Case 210
                Return (Language.GetLanguageString("PurchaseInvoices", "Purchase Invoices"))
            Case 220
                Return (Language.GetLanguageString("PurchaseCredit", "Purchase Credit"))
            Case 310
                Return (Language.GetLanguageString("GoodsReceived", "Goods Received"))
            Case 320
                Return (Language.GetLanguageString("GoodsReturnedToSupplier", "Goods Returned To Supplier"))
            Case 330
                Return (Language.GetLanguageString("StockAdjustmentsIn", "Stock Adjustments In"))
            Case 340
                Return (Language.GetLanguageString("StockAdjustmentsOut", "Stock Adjustments Out"))
            Case 350
                Return (Language.GetLanguageString("StockTransfers", "Stock Transfers"))
            Case 510
                Return (Language.GetLanguageString("CashReceipts", "Cash Receipts"))
            Case 520
                ' For 520 the sign picks the resource key: negative amounts use ReturnedReceipts
                ' and others use BankReceipts, each with its own English text.
                If isNegative Then
                    Return (Language.GetLanguageString("ReturnedReceipts", "Returned Payment"))

                End If
                Return (Language.GetLanguageString("BankReceipts", "Bank Receipts"))

            Case 530
                Return (Language.GetLanguageString("BankDebitTransfers", "Bank Debit Transfers"))
            Case 540
                Return (Language.GetLanguageString("BankInterestReceived", "Bank Interest Received"))
            Case 550
                Return (Language.GetLanguageString("DebtorCardPayment", "Debtor Card Payment"))
            Case 560
                Return (Language.GetLanguageString("Refunds", "Refunds"))
            Case 570
                Return (Language.GetLanguageString("DebtorReceipt", "Debtor Receipt"))
            Case 580
                Return (Language.GetLanguageString("DebtorCardRefund", "Debtor Card Refund"))
            Case 610
                Return (Language.GetLanguageString("CashPayments", "Cash Payments"))
            Case 620
                Return (Language.GetLanguageString("ChequesPaid", "Cheques Paid"))
            Case 630
                Return (Language.GetLanguageString("BankCreditTransfers", "Bank Credit Transfers"))
            Case 640
                Return (Language.GetLanguageString("BankInterestPaid", "Bank Interest Paid"))
            Case 650
                Return (Language.GetLanguageString("CreditorCardPayment", "Creditor Card Payment"))
            Case 660
                Return (Language.GetLanguageString("BankCharges", "Bank Charges"))
            Case 670
                ' 670 shares the ReturnedReceipts key with negative 520, so both read the same
                ' whenever the lookup returns the stored string for that key; only their English
                ' texts differ.
                Return (Language.GetLanguageString("ReturnedReceipts", "Returned Receipts"))
            Case 680
                Return (Language.GetLanguageString("CreditorCardRefund", "Creditor Card Refund"))
            Case 810
                Return (Language.GetLanguageString("Journals", "Journals"))
            Case 900
                Return (Language.GetLanguageString("POSSale", "POS Sale"))
        End Select

        ' An unknown code returns "" whatever isNegative is.
        Return ("")

    End Function


End Class
