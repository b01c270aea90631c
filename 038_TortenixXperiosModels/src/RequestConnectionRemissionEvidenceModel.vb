' Holds one piece of remission evidence linked to a request connection by RequestConnectionID,
' with its description, media type, file extension, link and date provided, all as data-contract
' members. GetCreateSQLite returns statements to be run in list order: build the table, index
' RequestConnectionID, then register the table in tblSyncTables.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Public Class RequestConnectionRemissionEvidenceModel
	Inherits ListBaseModel
	
	#Region "Properties"		
	
	<DataMember>
	Public Property RequestConnectionRemissionEvidence As Guid = Guid.NewGuid
	<DataMember>
	Public Property RequestConnectionID As Guid = Guid.Empty
	<DataMember>
	Public Property RemissionEvidenceDsc As String = ""
	<DataMember>
	Public Property MediaType As String = ""
	<DataMember>
	Public Property FileExtension As String = ""
	<DataMember>
	Public Property LinkURL As String = ""
	<DataMember>
	Public Property DateEvidenceProvided As Date = Date.Now
	
	#End Region

	#Region "Properties Methods"

	#End Region
	
	#Region "Constructors"

	Public Sub New()
		
	End Sub
	
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

		Dim TableName As String = "tblRequestConnectionRemissionEvidence"

		' With True every statement below targets tblRequestConnectionRemissionEvidenceMaster,
		' including the index name.
		If UseMasterDatabase Then TableName &= "Master"

		Dim oReturn As New List(Of String)
		Dim sb As Text.StringBuilder

		sb = New Text.StringBuilder 
		sb.AppendLine("CREATE TABLE " & TableName & "(")
		sb.AppendLine("  [RequestConnectionRemissionEvidence] [text]  Not NULL Primary Key, ")
		sb.AppendLine("  [RequestConnectionID] [text]  Not NULL, ")
		sb.AppendLine("  [RemissionEvidenceDsc] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [FileExtension] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [LinkURL] [nvarchar]  Not NULL, ")
		sb.AppendLine("  [DateEvidenceProvided] [datetime]  Not NULL, ")
		sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

		oReturn.Add(sb.ToString)
		
		sb = New Text.StringBuilder 
		' The index speeds lookups of evidence by connection.
		sb.AppendLine("CREATE INDEX " & TableName & "_RequestConnectionID On " & TableName & " (RequestConnectionID)")

		oReturn.Add(sb.ToString)

        ' Removing any existing row before inserting keeps one tblSyncTables entry per table name
        ' when the statements run again.
        oReturn.Add("delete from tblSyncTables where TableName='" & TableName & "'")
		oReturn.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

		Return oReturn

	End Function	

	#End Region
	
End Class
