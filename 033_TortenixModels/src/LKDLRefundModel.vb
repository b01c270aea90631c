''' <summary>
''' Holds one refund header's values. ILKRowBaseModel callers get Archive directly and an ID that is
''' computed from TransID on every read.
''' </summary>
Public Class LKDLRefundModel
   Inherits Xperios.Core.BaseModel
   Implements ILKRowBaseModel

   Public Property TransID As Guid

   Public Property TransNo As Integer

   Public Property TransDate As Date

   Public Property TransValue As Decimal

   Public Property Narrative As String

   Public Property Debtor As Guid

   Public Property InvoiceTransID As Guid

   Public Property Status As String

   Public Property CreatedBy As Guid

   ''' <summary>
   ''' Nullable, so a refund with no recorded authorisation keeps Nothing here and in AuthorisedBy;
   ''' the two are set independently.
   ''' </summary>
   Public Property AuthorisedDate As Date?

   Public Property AuthorisedBy As Guid?

   Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

   Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
      Get
         Return TransID
      End Get
   End Property

End Class
