Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums

''' <summary>
''' The dialog's posting as the ledger's receipt post reads it (ContactLedgerViewModelCollection's
''' PostDLReceiptAddAsync): the value posted, its type, and the posting it makes for the account.
''' </summary>
Partial Public Class PostTransactionViewModel

    ''' <summary>
    ''' The parts of a payment split over several ways of paying; Nothing for a payment of one.
    ''' </summary>
    Public Property PostCreditViewModelCollection As PostCreditViewModelCollection

    ''' <summary>
    ''' The account posting this dialog makes: the dialog itself.
    ''' </summary>
    Public ReadOnly Property PostAccountsIntegrationViewModel As PostTransactionViewModel
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The value posted to the account: the dialog's value.
    ''' </summary>
    Public ReadOnly Property TransactionAccountValue As Decimal
        Get
            Return TransValue
        End Get
    End Property

    Public ReadOnly Property TransactionType As TransTypeEnum
        Get
            Return PostTransactionType
        End Get
    End Property

    ''' <summary>
    ''' The dialog's posting: its value, date and type, and the receipt type, cheque number and
    ''' narrative entered in it.
    ''' </summary>
    Public Function ToPostAccountsIntegrationModel() As PostAccountsIntegrationModel
        Return New PostAccountsIntegrationModel With {.TransValue = TransValue, .PostingDate = TransDate, .TransactionType = PostTransactionType,
            .ReceiptType = CByte(ReceiptType), .ChequeNo = If(ChequeNo, ""), .Narrative = If(Narrative, "")}
    End Function

End Class

''' <summary>
''' A payment split over several ways of paying: its parts, posted as one payment of their sum.
''' </summary>
Public Class PostCreditViewModelCollection

    Public ReadOnly Property Parts As New List(Of PostTransactionViewModel)

    Public Function ToPostAccountsIntegrationModel() As PostAccountsIntegrationModel
        Return New PostAccountsIntegrationModel With {.TransValue = Parts.Sum(Function(x) x.TransValue),
            .PostingDate = If(Parts.Count = 0, Date.Today, Parts(0).TransDate), .TransactionType = If(Parts.Count = 0, TransTypeEnum.DebtorLedgerReceipt, Parts(0).PostTransactionType)}
    End Function

End Class
