' Holds one debtor transaction row with its value, the amount paid and an optional overpayment.
' Each property is marked for data contract serialization and starts with a non-null default.
Imports System.Runtime.Serialization

Public Class Debtor_IdentifyOverpaymentsModel : Inherits Tortenix.Xperios.Core.ListBaseModel

 <DataMember>
 Public Property FirstName As String = ""
 <DataMember>
 Public Property LastName As String = ""
 <DataMember>
 Public Property Debtor As Guid = Guid.Empty
 <DataMember>
 Public Property TransID As Guid = Guid.Empty
 <DataMember>
 Public Property TransDate As Date = DateTime.Now()
 <DataMember>
 Public Property TransNo As Integer = 0
 <DataMember>
 Public Property TransValue As Decimal = 0.00
 <DataMember>
 Public Property PaidValue As Decimal = 0.00
 <DataMember>
 Public Property OverPayment As Decimal? = Nothing

End Class
