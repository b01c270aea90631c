' Holds one event-extra row, tied to an event through EventID and carrying a fee plus ledger and
' VAT codes. It exposes its key and archive flag through ILKRowBaseModel.
Imports Newtonsoft.Json
Imports Tortenix.Core


Public Class LKEventExtraModel
  Inherits BaseModel
  Implements ILKRowBaseModel

  Public Sub New()
  End Sub

  Public Property EventExtra As Guid
  Public Property EventExtraDsc As String
  Public Property EventExtraInfo As String
  Public Property EventID As Guid
  Public Property EventExtraTags As String
  Public Property EventExtraFee As Decimal
  Public Property LedgerCode As Guid
  Public Property VATCode As Guid?
  Public Property SelectionGroup As Integer
  Public Property Capacity As Integer
  Public Property Position As Integer
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  ''' <summary>
  ''' ID has no setter and simply returns EventExtra, so the row key can only be changed through
  ''' EventExtra. Overloads makes this member hide any ID inherited from BaseModel.
  ''' </summary>
  Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return EventExtra
    End Get
  End Property

End Class
