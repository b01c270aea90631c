' Holds one SMS purchase record as a data contract with four values: purchase date and time,
' message count, PO number and purchase reference. Each getter returns its private backing field
' directly, and each setter hands the property name, that field and the new value to the base
' class's SetDataValue.
Imports System.Runtime.Serialization
<DataContract>
Public Class dtoSMSPurchaseLog
	Inherits DataObjectRowBase

	<DataMember()>
	Public Property PurchaseDateTime() As System.DateTime
		Get
			Return Me.m_PurchaseDateTime
		End Get
		Set(ByVal value As System.DateTime)
			' The name literal is independent of the property name, so renaming a property must
			' update both.
			Me.SetDataValue("PurchaseDateTime", Me.m_PurchaseDateTime, value)
		End Set
	End Property
	Private m_PurchaseDateTime As System.DateTime
	<DataMember()>
	Public Property NoOfMsgs() As Integer
		Get
			Return Me.m_NoOfMsgs
		End Get
		Set(ByVal value As Integer)
			Me.SetDataValue("NoOfMsgs", Me.m_NoOfMsgs, value)
		End Set
	End Property
	Private m_NoOfMsgs As Integer
	<DataMember()>
	Public Property PONumber() As String
		Get
			Return Me.m_PONumber
		End Get
		Set(ByVal value As String)
			Me.SetDataValue("PONumber", Me.m_PONumber, value)
		End Set
	End Property
	Private m_PONumber As String
	<DataMember()>
	Public Property PurchaseRef() As String
		Get
			Return Me.m_PurchaseRef
		End Get
		Set(ByVal value As String)
			Me.SetDataValue("PurchaseRef", Me.m_PurchaseRef, value)
		End Set
	End Property
	Private m_PurchaseRef As String
End Class
