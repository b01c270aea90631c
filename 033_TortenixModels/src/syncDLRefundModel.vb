' Carries the eleven refund-header values that LKDLRefundModel holds, with the same names and
' types, each stored in a private field behind a property marked DataMember from
' System.Runtime.Serialization. Unlike LKDLRefundModel it has no Archive or ID and does not
' implement ILKRowBaseModel, so it cannot be passed where that interface is required.
Imports System.Runtime.Serialization

Public Class syncDLRefundModel
   Inherits Xperios.Core.BaseModel


   ''' <summary>
   ''' Header key with the same name and type as syncDLRefundLineModel.TransID.
   ''' </summary>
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

   Private _TransNo As Integer
   <DataMember()> _
   Public Property TransNo() As Integer
      Get
         Return _TransNo
      End Get
      Set(value As Integer)
         _TransNo = value
      End Set
   End Property

   Private _TransDate As Date
   <DataMember()> _
   Public Property TransDate() As Date
      Get
         Return _TransDate
      End Get
      Set(value As Date)
         _TransDate = value
      End Set
   End Property

   Private _TransValue As Decimal
   <DataMember()> _
   Public Property TransValue() As Decimal
      Get
         Return _TransValue
      End Get
      Set(value As Decimal)
         _TransValue = value
      End Set
   End Property

   Private _Narrative As String
   <DataMember()> _
   Public Property Narrative() As String
      Get
         Return _Narrative
      End Get
      Set(value As String)
         _Narrative = value
      End Set
   End Property

   Private _Debtor As Guid
   <DataMember()> _
   Public Property Debtor() As Guid
      Get
         Return _Debtor
      End Get
      Set(value As Guid)
         _Debtor = value
      End Set
   End Property

   ''' <summary>
   ''' Non-nullable Guid, so unlike AuthorisedBy it cannot express an absent value with Nothing.
   ''' </summary>
   Private _InvoiceTransID As Guid
   <DataMember()> _
   Public Property InvoiceTransID() As Guid
      Get
         Return _InvoiceTransID
      End Get
      Set(value As Guid)
         _InvoiceTransID = value
      End Set
   End Property

   ''' <summary>
   ''' Free text; the setter stores any string, including Nothing, without checking it against a
   ''' list.
   ''' </summary>
   Private _Status As String
   <DataMember()> _
   Public Property Status() As String
      Get
         Return _Status
      End Get
      Set(value As String)
         _Status = value
      End Set
   End Property

   Private _CreatedBy As Guid
   <DataMember()> _
   Public Property CreatedBy() As Guid
      Get
         Return _CreatedBy
      End Get
      Set(value As Guid)
         _CreatedBy = value
      End Set
   End Property

   ''' <summary>
   ''' Nullable date. Nothing here is distinct from any real date, and the setter does not require
   ''' AuthorisedBy to be set along with it.
   ''' </summary>
   Private _AuthorisedDate As Date?
   <DataMember()> _
   Public Property AuthorisedDate() As Date?
      Get
         Return _AuthorisedDate
      End Get
      Set(value As Date?)
         _AuthorisedDate = value
      End Set
   End Property

   Private _AuthorisedBy As Guid?
   <DataMember()> _
   Public Property AuthorisedBy() As Guid?
      Get
         Return _AuthorisedBy
      End Get
      Set(value As Guid?)
         _AuthorisedBy = value
      End Set
   End Property

End Class
