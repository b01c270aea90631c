' Holds one credit transaction row and exposes TransID as the read-only ID that ILKRowBaseModel
' requires.
Imports Tortenix.Core
Public Class LKDLCreditModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    ''' <summary>
    ''' The constructor sets nothing, so Guids start empty, numbers start at zero and strings start
    ''' as Nothing.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' ID has no storage of its own and always returns TransID, so changing TransID changes the
    ''' row's identity.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property

    Public Property TransID As Guid
    Public Property TransNo As Integer
    Public Property TransDate As Date
    Public Property Debtor As Guid
    Public Property GoodsValue As Decimal
    Public Property VATValue As Decimal
    Public Property TransValue As Decimal
    Public Property Status As String
    Public Property CreditHeading As String
    Public Property FootNotes As String
    Public Property InvoiceTransID As Guid
    Public Property CreditReason As Guid
    Public Property CreatedBy As Guid
    ''' <summary>
    ''' Authorisation date and user are nullable, so a credit that is not authorised can carry no
    ''' values here.
    ''' </summary>
    Public Property AuthorisedDate As Date?
    Public Property AuthorisedBy As Guid?
    Public Property RequestReason As String
    Public Property RequiresFinanceSync As Boolean
    Public Property PrintRequired As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
