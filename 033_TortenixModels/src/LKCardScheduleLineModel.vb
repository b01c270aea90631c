' Represents one line of a card payment schedule as a row model: the parent schedule key, due and
' scheduled dates, amount, status, attempt count, and nullable Guid links for four numbered
' transactions, a manual one and several email records. Through ILKRowBaseModel, callers read the
' row key as ID and the Archive flag.
Imports Tortenix.Core

Public Class LKCardScheduleLineModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property CardScheduleLine As Guid
    Public Property CardSchedule As Guid
    Public Property DueDate As DateTime
    Public Property ScheduleDate As DateTime
    ''' <summary>
    ''' Nullable, so Nothing means no process date has been recorded.
    ''' </summary>
    Public Property ProcessDate As DateTime?
    Public Property Amount As Decimal
    Public Property Status As String
    Public Property Notes As String
    Public Property Attempts As Byte
    Public Property CardTransaction1 As Guid?
    Public Property CardTransaction2 As Guid?
    Public Property CardTransaction3 As Guid?
    Public Property CardTransaction4 As Guid?
    Public Property CardTransactionManual As Guid?
    Public Property CardTransactionNoticeEmail As Guid?
    Public Property CardTransaction1FailedEmail As Guid?
    Public Property CardTransaction2FailedEmail As Guid?
    Public Property CardTransaction3FailedEmail As Guid?
    Public Property CardTransaction4FailedEmail As Guid?
    Public Property CardTransactionSuccessEmail As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' There is no backing field: ID always returns CardScheduleLine, so changing that property
    ''' changes ID too.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return CardScheduleLine
        End Get
    End Property

End Class
