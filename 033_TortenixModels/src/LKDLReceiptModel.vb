' Holds one receipt's values as a BaseModel and satisfies ILKRowBaseModel with TransID as its ID
' and a settable Archive flag.
Imports Tortenix.Core

Public Class LKDLReceiptModel : Inherits BaseModel : Implements ILKRowBaseModel
    Public Property TransID As Guid
    Public Property TransNo As Integer
    Public Property TransDate As Date
    Public Property TransValue As Decimal
    ''' <summary>
    ''' A plain Byte, so it holds 0 to 255 and is 0 until set.
    ''' </summary>
    Public Property ReceiptType As Byte
    Public Property Narrative As String
    Public Property ChequeNo As String
    Public Property Debtor As Guid
    Public Property InvoiceTransID As Guid
    ''' <summary>
    ''' CardTransaction and PaySlipDate are nullable, so a receipt may lack them.
    ''' </summary>
    Public Property CardTransaction As Guid?
    Public Property PaySlipNo As String
    Public Property PaySlipDate As Date?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Has no setter, so ID follows any change to TransID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property
End Class
