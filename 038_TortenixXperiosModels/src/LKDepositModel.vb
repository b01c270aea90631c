' Holds one deposit transaction for a debtor, with its date, value, receipt and source types, and
' optional card and refund links; ILKRowBaseModel reads TransID as the row key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDepositModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	<DataMember>
	Public Property TransID As Guid
	<DataMember>
	Public Property TransDate As Date
	<DataMember>
	Public Property TransValue As Decimal
	<DataMember>
	Public Property ReceiptType As Byte
	<DataMember>
	Public Property Narrative As String
	<DataMember>
	Public Property Debtor As Guid
	<DataMember>
	Public Property SourceType As Byte
	''' <summary>
	''' SourceID, CardTransaction and both refund fields are nullable, so a deposit may have no
	''' source row, card payment or refund recorded.
	''' </summary>
	<DataMember>
	Public Property SourceID As Nullable(Of Guid)
	<DataMember>
	Public Property CardTransaction As Nullable(Of Guid)
	<DataMember>
	Public Property RefundDate As Nullable(Of Date)
	<DataMember>
	Public Property RefundCardTransaction As Nullable(Of Guid)

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
	    Get
		    Return Me.TransID
	    End Get
    End Property
#End Region

End Class
