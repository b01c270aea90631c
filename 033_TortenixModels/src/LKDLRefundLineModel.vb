''' <summary>
''' Holds the values of one refund line as plain settable properties. ILKRowBaseModel callers reach
''' it through Archive and a read-only ID that returns TransLineID on every read, so the two always
''' agree.
''' </summary>
Public Class LKDLRefundLineModel
   Inherits Xperios.Core.BaseModel
   Implements ILKRowBaseModel

   Public Property TransLineID As Guid

   Public Property TransID As Guid

   Public Property RefundType As Byte

   Public Property CardTransaction As Guid?

   Public Property ManualRef As String


   Public Property TransValue As Decimal

   Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

   Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
      Get
         Return TransLineID
      End Get
   End Property

End Class
