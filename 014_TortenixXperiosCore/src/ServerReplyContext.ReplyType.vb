''' <summary>
''' The reply's outcome as a kind (DLReceiptViewModel.EnsureLedgerItemLoadedAsync reads it).
''' </summary>
Partial Public Class ServerReplyContext

    Public Enum ServerReplyTypeEnum
        Successful = 0
        UnSuccessful = 1
    End Enum

    ''' <summary>
    ''' Successful while the reply reports success, else UnSuccessful.
    ''' </summary>
    Public ReadOnly Property ReplyType As ServerReplyTypeEnum
        Get
            Return If(Success, ServerReplyTypeEnum.Successful, ServerReplyTypeEnum.UnSuccessful)
        End Get
    End Property

End Class
