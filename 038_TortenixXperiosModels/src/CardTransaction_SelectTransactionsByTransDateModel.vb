' Carries one card transaction's fields as serializable members, each starting with a non-null
' default.
Imports System.Runtime.Serialization

Public Class CardTransaction_SelectTransactionsByTransDateModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties "

	<DataMember()>
	Public Property CardTransaction As System.Guid = Guid.NewGuid

	<DataMember()>
	Public Property TransDate As System.DateTime = System.DateTime.Now

	<DataMember()>
	Public Property CardTransRef As System.String = ""

	<DataMember()>
	Public Property DebtorFirstName As System.String = ""

	<DataMember()>
	Public Property DebtorLastName As System.String = ""

	<DataMember()>
	Public Property TransValue As System.Decimal = 0

#End Region
End Class
