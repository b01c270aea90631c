' Describes one table column as an ILKRowBaseModel row: its owning table key, name, format and
' display type bytes, format string, label and tooltip.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class LKTableColumnModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region " Properties "


	<DataMember()> Public Property ColumnID() As Guid
	<DataMember()> Public Property TableID() As Guid
	<DataMember()> Public Property ColumnName() As String
	<DataMember()> Public Property ColumnFormatType() As Byte
	<DataMember()> Public Property ColumnDisplayType() As Byte
	<DataMember()> Public Property FormatString() As String
	<DataMember()> Public Property ColumnLabel() As String
	<DataMember()> Public Property ToolTipText() As String
	''' <summary>
	''' Archive has no DataMember attribute, so unlike the properties above it is not marked for
	''' data-contract serialization.
	''' </summary>
	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

#End Region

	Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.ColumnID
		End Get

	End Property


End Class
