Imports Tortenix.Xperios.Core

''' <summary>
''' A posting to a debtor's account as the ledger's posting steps pass it on (ContactLedgerModel's
''' CreditAccount, DebitAccount and PostReceiptAddition): the value posted, its date and type, and the
''' values the account step works out for it. As the reply of a posting it carries the posting's
''' error (ErrorMessage), "" when it was posted.
''' </summary>
Public Class PostAccountsIntegrationModel
    Inherits ServerReplyContext

    Public Property TransValue As Decimal
    Public Property CurrencyID As Integer
    Public Property PostingValue1 As Decimal
    Public Property PostingValue2 As Decimal
    Public Property PostingDate As Date = Date.Today
    Public Property TransactionType As XperiosEnums.TransTypeEnum = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt

    ''' <summary>
    ''' The receipt a payment posts: how it was paid, its cheque number and its narrative (a
    ''' receipt on account, in cash, unless the posting's dialog says otherwise).
    ''' </summary>
    Public Property ReceiptType As Byte = DLReceiptModel.ReceiptTypeEnum.Cash
    Public Property ChequeNo As String = ""
    Public Property Narrative As String = "Receipt on Account"

    ''' <summary>
    ''' The ledger entry the posting made, once it is posted.
    ''' </summary>
    Public Property TransID As Guid?

    Public ReadOnly Property ErrorMessage As String
        Get
            Return If(Success OrElse ErrorContext Is Nothing, "", ErrorContext.Message)
        End Get
    End Property

End Class
