' Defines two shapes of the same credit line with matching property names and types.
' syncDLCreditLineModel marks each property as a DataMember for serialization, while
' LKDLCreditLineModel adds an Archive flag and the ILKRowBaseModel identity. Neither class holds
' any logic.
Imports System.Runtime.Serialization

Public Class syncDLCreditLineModel
	Inherits Tortenix.Xperios.Core.BaseModel

	<DataMember()>
	Public Property TransLineID As Guid
	<DataMember()>
	Public Property TransID As Guid
	<DataMember()>
	Public Property TransLineNo As Integer
	<DataMember()>
	Public Property VATCode As Guid
	<DataMember()>
	Public Property VatRate As Single
	<DataMember()>
	Public Property GoodsValue As Decimal
	<DataMember()>
	Public Property VATValue As Decimal
	<DataMember()>
	Public Property Narrative As String
	<DataMember()>
	Public Property SourceType As Byte
	''' <summary>
	''' SourceID is nullable, so a line may carry no source reference, while SourceType is a single
	''' byte that always has a value.
	''' </summary>
	<DataMember()>
	Public Property SourceID As Guid?
	<DataMember()>
	Public Property LedgerCode As Guid
End Class

Public Class LKDLCreditLineModel
	Inherits Tortenix.Xperios.Core.BaseModel
	Implements ILKRowBaseModel

	Public Property TransLineID As Guid
	Public Property TransID As Guid
	Public Property TransLineNo As Integer
	Public Property VATCode As Guid
	Public Property VatRate As Single
	Public Property GoodsValue As Decimal
	Public Property VATValue As Decimal
	Public Property Narrative As String
	Public Property SourceType As Byte
	Public Property SourceID As Guid?
	Public Property LedgerCode As Guid
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' Returns TransLineID, so a row is identified by the line's own key rather than by the TransID
	''' of the credit it belongs to.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return TransLineID
		End Get
	End Property
End Class
