' Models one allowed value of a table column and builds the SQLite script that creates its
' storage. GetCreateSQLite returns separate statements in order: create the table, index it by
' ColumnID, replace its row in tblSyncTables, create a view that joins it to its column and table,
' and register that view. Callers run them in list order, because the index needs the table to
' exist.
Imports Tortenix.Core
Imports System.Runtime.Serialization
Imports System.Text

Public Class TableColumnEnumValuesModel
	Inherits ListBaseModel

#Region " Properties "

	<DataMember()> Public Property TableColumnEnumID() As Guid
	<DataMember()> Public Property ColumnID() As Guid
	<DataMember()> Public Property EnumValue() As String
	<DataMember()> Public Property EnumDescription() As String
	<DataMember()> Public Property Description() As String

#End Region

	''' <summary>
	''' A new row gets a fresh key but an empty ColumnID; TableColumnModel.AddTableColumnEnumValues
	''' fills ColumnID from its column.
	''' </summary>
	Public Sub New()
		TableColumnEnumID = Guid.NewGuid()
		ColumnID = Guid.Empty
		EnumValue = ""
		EnumDescription = ""
		Description = ""
	End Sub

	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim DBTableName As String = "tblTableColumnEnumValues"
		' With UseMasterDatabase True the name becomes tblTableColumnEnumValuesMaster, and the
		' index below becomes tblTableColumnEnumValuesMaster_ColumnID.
		If UseMasterDatabase Then
			DBTableName = DBTableName & "Master"
		End If
		Dim sSql As New List(Of String)
		Dim s As New StringBuilder
		s.AppendLine("CREATE TABLE " & DBTableName & "(")
		s.AppendLine("  [TableColumnEnumID] [text]  Not NULL Primary Key, ")
		s.AppendLine("  [ColumnID] [text]  Not NULL, ")
		s.AppendLine("  [EnumValue] [nvarchar]  Not NULL, ")
		s.AppendLine("  [EnumDescription] [nvarchar]  Not NULL, ")
		s.AppendLine("  [Description] [nvarchar]  Not NULL, ")
		' RecordDeleted, ModifiedDateTime and LastSyncDateTime exist only as table columns, not as
		' properties of this model.
		s.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		s.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		s.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
		sSql.Add(s.ToString)
		s = New StringBuilder
		s.AppendLine("CREATE INDEX " & DBTableName & "_ColumnID On " & DBTableName & " (ColumnID)")
		sSql.Add(s.ToString)
		' Deleting before inserting leaves a single tblSyncTables row per table name even when the
		' script runs again.
		sSql.Add("delete from tblSyncTables where TableName='" & DBTableName & "'")
		sSql.Add("Insert into tblSyncTables values ('" & DBTableName & "',3)")
		s = New StringBuilder
		s.AppendLine("-- DO NOT REMOVE THE VERSION NO")
		s.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
		s.AppendLine("-- Version=1")
		s.AppendLine("CREATE View [vw_TableColumnEnumValues]")
		s.AppendLine("As")
		' The view names the base tables directly, so its text is the same whatever
		' UseMasterDatabase is; the inner joins drop any enum value whose column or table row is
		' missing.
		s.AppendLine("	Select	tblTableColumnEnumValues.*,ColumnName,TableName")
		s.AppendLine("		from tblTableColumnEnumValues")
		s.AppendLine("		inner join tblTableColumn on tblTableColumn.ColumnID=tblTableColumnEnumValues.ColumnID")
		s.AppendLine("		inner join tblTable on tblTable.TableID=tblTableColumn.TableID")
		s.AppendLine("")
		sSql.Add(s.ToString)
		sSql.Add("Insert into tblSyncTables values ('vw_TableColumnEnumValues',1)")
		Return sSql
	End Function

End Class
