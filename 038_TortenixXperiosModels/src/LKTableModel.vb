' Describes one table definition, with its type code and large and shared flags, and exposes
' TableID as the ILKRowBaseModel key.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class LKTableModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region " Properties "


	<DataMember()> Public Property TableID() As Guid
	<DataMember()> Public Property TableName() As String
	<DataMember()> Public Property TableType() As String
	<DataMember()> Public Property LargeTable() As Boolean
	<DataMember()> Public Property SharedTable() As Boolean
	''' <summary>
	''' Archive carries no DataMember attribute, unlike the properties above it.
	''' </summary>
	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

#End Region

	Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.TableID
		End Get

	End Property

End Class
