' Holds the title and detail text of one prospectus item in one language, linked through the
' ProspectusItem and Language keys, and builds the SQLite statements for its table. Both link keys
' start as Guid.Empty, so the caller must set them to tie the row to an item and a language.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ProspectusItemLanguageModel
    Inherits ListBaseModel

    <DataMember>
Public Property ProspectusItemLanguage() As Guid

	<DataMember>
Public Property ProspectusItem() As Guid

	<DataMember>
Public Property Language() As Guid

	<DataMember>
Public Property Title() As String

	<DataMember>
Public Property DescriptionDetail() As String

	Public Sub New()
		ProspectusItemLanguage = Guid.NewGuid
		ProspectusItem = Guid.Empty
        Language = Guid.Empty

        Title = ""
		DescriptionDetail = ""
	End Sub

	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
		Dim TableName As String = "tblProspectusItemLanguage"

		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim SQL As New List(Of String)

		Dim SB As New StringBuilder
		SB.AppendLine("CREATE TABLE " & TableName & "(")
		SB.AppendLine("  [ProspectusItemLanguage] [text]  Not NULL Primary Key, ")
		SB.AppendLine("  [ProspectusItem] [text]  Not NULL, ")
		SB.AppendLine("  [Language] [text]  Not NULL, ")
		SB.AppendLine("  [Title] [nvarchar]  Not NULL, ")
		SB.AppendLine("  [DescriptionDetail] [nvarchar]  Not NULL, ")
		SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
		SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
		SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

		SQL.Add(SB.ToString)

		SB = New StringBuilder
		' Three indexes follow, one per link column and one on the pair, serving lookups by
		' language, by item, or by both together.
		SB.AppendLine("CREATE INDEX " & TableName & "_Language On " & TableName & " (Language)")
		SQL.Add(SB.ToString)

		SB = New StringBuilder
		SB.AppendLine("CREATE INDEX " & TableName & "_ProspectusItem On " & TableName & " (ProspectusItem)")
		SQL.Add(SB.ToString)

		SB = New StringBuilder
		' The table name prefixes the index name, as in
		' "tblProspectusItemLanguageMaster_ProspectusItemLanguage" for the master table.
		SB.AppendLine("CREATE INDEX " & TableName & "_ProspectusItemLanguage On " & TableName & " (ProspectusItem,Language)")
		SQL.Add(SB.ToString)

		SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
		' This table is registered with 2, where the other tables here use 1.
		SQL.Add("Insert into tblSyncTables values ('" & TableName & "',2)")


        Return SQL

    End Function
End Class
