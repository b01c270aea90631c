' Carries the same six refund-line values as LKDLRefundLineModel, each in a private field behind a
' property marked DataMember, the attribute from the System.Runtime.Serialization namespace
' imported here. It has no Archive or ID members and does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization

Public Class syncDLRefundLineModel
   Inherits Xperios.Core.BaseModel


   Private _TransLineID As Guid
   <DataMember()> _
   Public Property TransLineID() As Guid
      Get
         Return _TransLineID
      End Get
      Set(value As Guid)
         _TransLineID = value
      End Set
   End Property

   Private _TransID As Guid
   <DataMember()> _
   Public Property TransID() As Guid
      Get
         Return _TransID
      End Get
      Set(value As Guid)
         _TransID = value
      End Set
   End Property

   Private _RefundType As Byte
   <DataMember()> _
   Public Property RefundType() As Byte
      Get
         Return _RefundType
      End Get
      Set(value As Byte)
         _RefundType = value
      End Set
   End Property

   ''' <summary>
   ''' Nullable, matching LKDLRefundLineModel.CardTransaction, so a line with no card transaction
   ''' holds Nothing rather than a Guid.
   ''' </summary>
   Private _CardTransaction As Guid?
   <DataMember()> _
   Public Property CardTransaction() As Guid?
      Get
         Return _CardTransaction
      End Get
      Set(value As Guid?)
         _CardTransaction = value
      End Set
   End Property

   Private _ManualRef As String
   <DataMember()> _
   Public Property ManualRef() As String
      Get
         Return _ManualRef
      End Get
      Set(value As String)
         _ManualRef = value
      End Set
   End Property

   Private _TransValue As Decimal
   ''' <summary>
   ''' Decimal keeps the exact value set; the setter applies no sign or scale rule.
   ''' </summary>
   <DataMember()> _
   Public Property TransValue() As Decimal
      Get
         Return _TransValue
      End Get
      Set(value As Decimal)
         _TransValue = value
      End Set
   End Property

End Class
