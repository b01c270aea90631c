' Models one column of a table definition, holds its allowed enum values as child models, and
' builds the SQLite script for the column table. AddTableColumnEnumValues creates each child with
' its ColumnID already linked to this column. GetCreateSQLite returns create-table, two index and
' tblSyncTables statements, to be run in list order.
Imports Tortenix.Core
Imports System.Runtime.Serialization
Imports System.Text

Public Class TableColumnModel
	Inherits ListBaseModel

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
	''' Starts as an empty list, never Nothing, so a new instance can take children at once.
	''' </summary>
	<DataMember()> Public Property TableColumnEnumValuesModels() As List(Of TableColumnEnumValuesModel)

#End Region

	Public Sub New()
		ColumnID = Guid.NewGuid()
		TableID = Guid.Empty
		ColumnName = ""
		' The Byte properties map to the tinyint columns in the script, so their values range from
		' 0 to 255.
		ColumnFormatType = 0
		ColumnDisplayType = 0
		FormatString = ""
		ColumnLabel = ""
		ToolTipText = ""
		TableColumnEnumValuesModels = New List(Of TableColumnEnumValuesModel)
	End Sub

	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim DBTableName As String = "tblTableColumn"
		' For example, True gives tblTableColumnMaster, with indexes tblTableColumnMaster_TableID
		' and tblTableColumnMaster_TableIDColumnName.
		If UseMasterDatabase Then
			DBTableName = DBTableName & "Master"
		End If
		Dim sSql As New List(Of String)
		Dim s As New StringBuilder
		s.AppendLine("CREATE TABLE " & DBTableName & "(")
		s.AppendLine("  [ColumnID] [text]  Not NULL Primary Key, ")
		s.AppendLine("  [TableID] [text]  Not NULL, ")
		s.AppendLine("  [ColumnName] [nvarchar]  Not NULL, ")
		s.AppendLine("  [ColumnFormatType] [tinyint]  Not NULL, ")
		s.AppendLine("  [ColumnDisplayType] [tinyint]  Not NULL, ")
		s.AppendLine("  [FormatString] [nvarchar]  Not NULL, ")
		s.AppendLine("  [ColumnLabel] [nvarchar]  Not NULL, ")
		s.AppendLine("  [ToolTipText] [nvarchar]  Not NULL, ")
		s.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		s.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		s.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
		sSql.Add(s.ToString)
		s = New StringBuilder
		s.AppendLine("CREATE INDEX " & DBTableName & "_TableID On " & DBTableName & " (TableID)")
		sSql.Add(s.ToString)
		s = New StringBuilder
		' The composite index serves lookups of a column by table and name; it is not unique, so a
		' duplicate name within a table is not rejected here.
		s.AppendLine("CREATE INDEX " & DBTableName & "_TableIDColumnName On " & DBTableName & " (TableID,ColumnName)")
		sSql.Add(s.ToString)
		' Remove any earlier registration first, so a rerun leaves only one row for this name.
		sSql.Add("delete from tblSyncTables where TableName='" & DBTableName & "'")
		sSql.Add("Insert into tblSyncTables values ('" & DBTableName & "',4)")
		Return sSql
	End Function

	''' <summary>
	''' Creates an enum value tied to this column, appends it to the child list and returns it, so
	''' the caller can fill EnumValue and the descriptions. Children already added keep the old
	''' ColumnID if ColumnID changes later.
	''' </summary>
	Public Function AddTableColumnEnumValues() As TableColumnEnumValuesModel
		Dim NewTableColumnEnumValuesModel As New TableColumnEnumValuesModel
		NewTableColumnEnumValuesModel.ColumnID = Me.ColumnID

		Me.TableColumnEnumValuesModels.Add(NewTableColumnEnumValuesModel)
		Return NewTableColumnEnumValuesModel
	End Function

End Class
