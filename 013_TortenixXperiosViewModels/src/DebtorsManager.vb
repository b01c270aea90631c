''' <summary>
''' Turns numeric transaction type codes into a three-letter abbreviation or a localized
''' description. Both shared functions handle the same 29 codes. Both return an empty string for any
''' other code, so callers get a blank instead of an exception. Neither holds state, and they can be
''' called in any order.
''' </summary>
Public Class DebtorsManager

  ''' <summary>
  ''' Returns the short code shown for a transaction type, for example 570 gives "REC". It never
  ''' localizes the result, unlike TransTypeDsc.
  ''' </summary>
  Public Shared Function TransTypeAbbrv(TransType As Integer) As String
    Select Case TransType
      ' Invoice (110) and invoice line (115) share "SIN", so the abbreviation alone cannot tell
      ' them apart; TransTypeDsc gives each its own text.
      Case 110, 115
        Return "SIN"
      Case 120
        Return "SCR"
      Case 125
        Return "SDR"
      Case 210
        Return "PIN"
      Case 220
        Return "PCR"
      Case 310
        Return "GRN"
      Case 320
        Return "GRS"
      Case 330
        Return "SAI"
      Case 340
        Return "SAO"
      Case 350
        Return "STF"
      Case 510
        Return "CRC"
      Case 520
        Return "PSL"
      Case 530
        Return "BDT"
      Case 540
        Return "BIR"
      Case 550
        Return "DCP"
      Case 560
        Return "RFD"
      Case 570
        Return "REC"
      Case 580
        Return "DCR"
      Case 610
        Return "CPD"
      Case 620
        Return "CHQ"
      Case 630
        Return "BCT"
      Case 640
        Return "BIP"
      Case 650
        Return "CCP"
      Case 660
        Return "BCH"
      Case 670
        Return "RRC"
      Case 680
        Return "CCR"
      Case 810
        Return "JNL"
      Case 900
        Return "PSA"
      ' Unknown codes, including zero and negatives, fall through to an empty string.
      Case Else
        Return ""
    End Select
  End Function

  ''' <summary>
  ''' Each case passes XperiosLanguage.GetLanguageString a lookup key and the English text for that
  ''' code, so the result depends on the current language setup.
  ''' </summary>
  Public Shared Function TransTypeDsc(TransType As Integer, Optional isNegative As Boolean = False) As String
    Select Case TransType
      Case 110
        Return XperiosLanguage.GetLanguageString("Invoice", "Invoice")
      Case 115
        Return XperiosLanguage.GetLanguageString("InvoiceLine", "Invoice Line")
      Case 120
        Return XperiosLanguage.GetLanguageString("Credit", "Credit")
      Case 125
        Return XperiosLanguage.GetLanguageString("Debit", "Debit")
      Case 210
        Return XperiosLanguage.GetLanguageString("PurchaseInvoices", "Purchase Invoices")
      Case 220
        Return XperiosLanguage.GetLanguageString("PurchaseCredit", "Purchase Credit")
      Case 310
        Return XperiosLanguage.GetLanguageString("GoodsReceived", "Goods Received")
      Case 320
        Return XperiosLanguage.GetLanguageString("GoodsReturnedToSupplier", "Goods Returned To Supplier")
      Case 330
        Return XperiosLanguage.GetLanguageString("StockAdjustmentsIn", "Stock Adjustments In")
      Case 340
        Return XperiosLanguage.GetLanguageString("StockAdjustmentsOut", "Stock Adjustments Out")
      Case 350
        Return XperiosLanguage.GetLanguageString("StockTransfers", "Stock Transfers")
      Case 510
        Return XperiosLanguage.GetLanguageString("CashReceipts", "Cash Receipts")
      ' Only code 520 reads isNegative: TransTypeDsc(520, True) gives the "PaymentReturned" text
      ' and TransTypeDsc(520) gives "PaymentReceived". Every other code ignores the flag.
      Case 520
        Return If(isNegative, XperiosLanguage.GetLanguageString("PaymentReturned", "Returned Payment"), XperiosLanguage.GetLanguageString("PaymentReceived", "Payment Received"))
      Case 530
        Return XperiosLanguage.GetLanguageString("BankDebitTransfers", "Bank Debit Transfers")
      Case 540
        Return XperiosLanguage.GetLanguageString("BankInterestReceived", "Bank Interest Received")
      Case 550
        Return XperiosLanguage.GetLanguageString("DebtorCardPayment", "Debtor Card Payment")
      Case 560
        Return XperiosLanguage.GetLanguageString("Refunds", "Refunds")
      Case 570
        Return XperiosLanguage.GetLanguageString("DebtorReceipt", "Debtor Receipt")
      Case 580
        Return XperiosLanguage.GetLanguageString("DebtorCardRefund", "Debtor Card Refund")
      Case 610
        Return XperiosLanguage.GetLanguageString("CashPayments", "Cash Payments")
      Case 620
        Return XperiosLanguage.GetLanguageString("ChequesPaid", "Cheques Paid")
      Case 630
        Return XperiosLanguage.GetLanguageString("BankCreditTransfers", "Bank Credit Transfers")
      Case 640
        Return XperiosLanguage.GetLanguageString("BankInterestPaid", "Bank Interest Paid")
      Case 650
        Return XperiosLanguage.GetLanguageString("CreditorCardPayment", "Creditor Card Payment")
      Case 660
        Return XperiosLanguage.GetLanguageString("BankCharges", "Bank Charges")
      Case 670
        Return XperiosLanguage.GetLanguageString("ReturnedReceipts", "Returned Receipts")
      Case 680
        Return XperiosLanguage.GetLanguageString("CreditorCardRefund", "Creditor Card Refund")
      Case 810
        Return XperiosLanguage.GetLanguageString("Journals", "Journals")
      Case 900
        Return XperiosLanguage.GetLanguageString("POSSale", "POS Sale")
      ' The empty result matches TransTypeAbbrv, so an unrecognised code shows blank in both
      ' columns.
      Case Else
        Return ""
    End Select
  End Function

End Class
