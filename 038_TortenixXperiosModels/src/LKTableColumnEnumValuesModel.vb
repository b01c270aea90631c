' Exposes a column enum-value row through ILKRowBaseModel, so code written against that interface
' reads its key and archive flag without knowing the concrete type.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class LKTableColumnEnumValuesModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region " Properties "


	<DataMember()> Public Property TableColumnEnumID() As Guid
	<DataMember()> Public Property ColumnID() As Guid
	<DataMember()> Public Property EnumValue() As String
	<DataMember()> Public Property EnumDescription() As String
	<DataMember()> Public Property Description() As String
	<DataMember()> Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

#End Region

	''' <summary>
	''' The interface key is TableColumnEnumID itself, so assigning that property changes ID.
	''' </summary>
	Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.TableColumnEnumID
		End Get

	End Property

End Class
