' Holds one refund line of a transaction as a serializable list item. Each instance gets a fresh
' TransLineID. TransID stays empty until a caller links the line to its transaction.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class DLRefundLineModel

	Inherits Tortenix.Xperios.Core.ListBaseModel


	'*****************************************************************************
	'
	' Public Constants
	'
	'*****************************************************************************

	Public Enum RefundTypeEnum
		None = 0
		Card = 1
		Other = 2
	End Enum


	'*****************************************************************************
	'
	' Data Member
	'
	'*****************************************************************************

	<DataMember()>
	Public Property TransLineID As Guid = Guid.NewGuid
	<DataMember()>
	Public Property TransID As Guid = Guid.Empty
	<DataMember()>
	Public Property RefundType As Byte = RefundTypeEnum.None
	<DataMember()>
	Public Property CardTransaction As Guid? = Nothing
	<DataMember()>
	Public Property ManualRef As String = ""
	<DataMember()>
	Public Property TransValue As Decimal = 0.0


End Class
