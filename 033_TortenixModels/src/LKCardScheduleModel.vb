' Holds one card payment schedule row: an amount due by a date against an invoice transaction and
' a debtor, with status and masked card details. CardSchedule is the row's key.
Imports Tortenix.Core

Public Class LKCardScheduleModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property CardSchedule As Guid
    Public Property InvoiceTransID As Guid
    Public Property TotalDue As Decimal
    Public Property DueBy As Date
    Public Property Notes As String
    Public Property Debtor As Guid
    Public Property Status As String
    Public Property CustomerRef As String
    Public Property CardTransRef As String
    Public Property Last4Digits As String
    Public Property CardType As String
    Public Property Expires As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no value of its own and always returns CardSchedule, so changing CardSchedule changes
    ''' ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return CardSchedule
        End Get
    End Property
End Class
