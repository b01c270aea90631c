''' <summary>
''' Holds one row with EventExtra and EventDelegate Guids plus cost, VAT and goods amounts and
''' notes, and exposes its EventDelegateExtra Guid as the ILKRowBaseModel ID.
''' </summary>
Public Class LKEventDelegateExtraModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements ILKRowBaseModel

  Public Property EventDelegateExtra() As Guid
  Public Property EventExtra() As Guid
  Public Property EventDelegate() As Guid
  Public Property Cost() As Decimal
  Public Property VATCode() As Nullable(Of Guid)
  Public Property VATRate() As Single
  Public Property VATValue() As Decimal
  Public Property GoodsValue() As Decimal
  Public Property Notes() As String
  Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

  ''' <summary>
  ''' ID has no storage of its own and reads EventDelegateExtra on every call, so changing that
  ''' property also changes the ID.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return EventDelegateExtra
    End Get
  End Property
End Class
