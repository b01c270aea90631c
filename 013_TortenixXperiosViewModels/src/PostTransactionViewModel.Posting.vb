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
    ''' The date the posting is made on (TransDate).
    ''' </summary>
    Public Property TransactionDate As Date
        Get
            Return TransDate
        End Get
        Set(value As Date)
            TransDate = value
        End Set
    End Property

    ''' <summary>
    ''' The date the activity change takes effect: a withdrawal's finish date.
    ''' </summary>
    Public ReadOnly Property ActivityDate As Date
        Get
            Return FinishDate
        End Get
    End Property

    ''' <summary>
    ''' The posting as it goes to the server with the activity change (ToPostAccountsIntegrationModel).
    ''' </summary>
    Public ReadOnly Property PostTransactionModel As PostAccountsIntegrationModel
        Get
            Return ToPostAccountsIntegrationModel()
        End Get
    End Property

    ''' <summary>
    ''' Saves the dialog's posting: its adjustment posted to the ledger; a dialog with no adjustment
    ''' has nothing of its own to save.
    ''' </summary>
    Public Async Function SaveItemAsync() As Task(Of ServerReplyContext)
        If DLAdjustmentViewModel Is Nothing Then Return New ServerReplyContext
        Return Await DLAdjustmentViewModel.PostDocumentAsync()
    End Function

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
