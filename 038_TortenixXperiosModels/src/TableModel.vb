' Models a table definition as a record card whose columns are child models, and builds the SQLite
' script for the table store. RecordTypeDsc, RecordTypeTable and RecordUniqueID supply the base
' class with the display name, store table and key. AddTableColumn grows the column list with
' TableID already linked. The chain TableModel, TableColumnModel and TableColumnEnumValuesModel
' follows tblTable, tblTableColumn and tblTableColumnEnumValues, the tables the enum-value view
' joins.
Imports Tortenix.Core
Imports System.Runtime.Serialization
Imports System.Text

Public Class TableModel
	Inherits RecordCardBaseModel

#Region " Properties "


	<DataMember()> Public Property TableID() As Guid
	<DataMember()> Public Property TableName() As String
	<DataMember()> Public Property TableType() As String
	<DataMember()> Public Property LargeTable() As Boolean
	<DataMember()> Public Property SharedTable() As Boolean

	<DataMember()> Public Property TableColumnModels() As List(Of TableColumnModel)

#End Region


	''' <summary>
	''' String codes for TableType; the constructor defaults TableType to the List code "L".
	''' </summary>
	Public Class TableTypeEnum
		Public Const List As String = "L"
		Public Const RecordCard As String = "R"
		Public Const SingleCard As String = "S"
	End Class

	''' <summary>
	''' Returns TableName, so it stays empty until a name is set.
	''' </summary>
	Public Overrides ReadOnly Property RecordTypeDsc() As String
		Get
			Return Me.TableName
		End Get
	End Property

	''' <summary>
	''' Always the base name tblTable, even when the script was built with the Master suffix.
	''' </summary>
	Public Overrides ReadOnly Property RecordTypeTable() As String
		Get
			Return "tblTable"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID() As Guid
		Get
			Return Me.TableID
		End Get
	End Property


	Public Sub New()
		TableID = Guid.NewGuid()
		TableName = ""
		TableType = "L"
		LargeTable = False
		SharedTable = False

		' Archive is inherited rather than declared here, and the script gives it a nullable bit
		' column.
		Archive = False
		TableColumnModels = New List(Of TableColumnModel)
	End Sub

	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim DBTableName As String = "tblTable"
		If UseMasterDatabase Then
			DBTableName = DBTableName & "Master"
		End If
		Dim sSql As New List(Of String)
		Dim s As New StringBuilder
		s.AppendLine("CREATE TABLE " & DBTableName & "(")
		s.AppendLine("  [TableID] [text]  Not NULL Primary Key, ")
		s.AppendLine("  [TableName] [nvarchar]  Not NULL, ")
		s.AppendLine("  [TableType] [nchar]  Not NULL, ")
		' Bit columns hold the Boolean flags, and Archive is the only nullable one.
		s.AppendLine("  [LargeTable] [bit]  Not NULL, ")
		s.AppendLine("  [SharedTable] [bit]  Not NULL, ")
		s.AppendLine("  [Archive] [bit]  NULL, ")
		s.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		s.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		s.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
		sSql.Add(s.ToString)
		s = New StringBuilder
		s.AppendLine("CREATE INDEX " & DBTableName & "_TableID On " & DBTableName & " (TableID)")
		sSql.Add(s.ToString)
		s = New StringBuilder
		s.AppendLine("CREATE INDEX " & DBTableName & "_TableName On " & DBTableName & " (TableName)")
		sSql.Add(s.ToString)
		sSql.Add("delete from tblSyncTables where TableName='" & DBTableName & "'")
		sSql.Add("Insert into tblSyncTables values ('" & DBTableName & "',7)")
		Return sSql
	End Function



	''' <summary>
	''' Returns the new column so the caller can set its name and formats; columns already added
	''' keep the old TableID if TableID changes later.
	''' </summary>
	Public Function AddTableColumn() As TableColumnModel
		Dim NewTableColumnModel As New TableColumnModel
		NewTableColumnModel.TableID = Me.TableID

		Me.TableColumnModels.Add(NewTableColumnModel)
		Return NewTableColumnModel
	End Function

End Class
