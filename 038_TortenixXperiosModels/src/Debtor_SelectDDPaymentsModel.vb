' Holds a debtor's contact details and direct debit bank details, amounts and dates as
' serializable list data.
Imports System.Runtime.Serialization

Public Class Debtor_SelectDDPaymentsModel : Inherits Tortenix.Xperios.Core.ListBaseModel

 <DataMember>
 Public Property Debtor As Guid = Guid.NewGuid()
 <DataMember>
 Public Property Individual As Boolean = False
 <DataMember>
 Public Property Title As String = ""
 <DataMember>
 Public Property FirstName As String = ""
 <DataMember>
 Public Property ContactName As String = ""
 <DataMember>
 Public Property Email As String = ""
 <DataMember>
 Public Property Mobile1 As String = ""
 <DataMember>
 Public Property AddressLine1 As String = ""
 <DataMember>
 Public Property DDStartDate As Date? = Nothing
 <DataMember>
 Public Property DDSortCode As String = ""
 <DataMember>
 Public Property DDAccountNo As String = ""
 <DataMember>
 Public Property DDAccountName As String = ""
 <DataMember>
 Public Property DDRef As String = ""
 <DataMember>
 Public Property DDAmount As Decimal = 0.00
 <DataMember>
 Public Property DDSubmittedAmount As Decimal = 0.00
 <DataMember>
 Public Property DDSubmittedDate As Date? = Nothing
 <DataMember>
 Public Property LastReceiptTransID As Guid? = Nothing

End Class
