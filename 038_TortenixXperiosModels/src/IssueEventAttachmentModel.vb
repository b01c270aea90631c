' Holds an attachment record that names a file and its media type and links it to an issue event
' by GUID, and builds the SQLite statements for its table. GetCreateSQLite returns the CREATE
' TABLE statement, an index on IssueEventID and the two statements that register the table for
' sync, to be run in that order.
Imports System.Text

Public Class IssueEventAttachmentModel
    Inherits Core.ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Primary key, given a new GUID when the object is built.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property AttachmentID As Guid = Guid.NewGuid
    ''' <summary>
    ''' Links the attachment to its issue event and must be set before saving, since the column is
    ''' Not NULL and the empty GUID would be stored as is.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property IssueEventID As Guid = Guid.Empty
    ''' <summary>
    ''' Both text fields start empty to satisfy their Not NULL columns; nothing checks that they are
    ''' filled in.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property AttachmentName As String = ""
    <Runtime.Serialization.DataMember()> Public Property MediaType As String = ""


    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim sTableName As String = "tblIssueEventAttachment"
        If UseMasterDatabase Then
            sTableName = sTableName & "Master"
        End If

        Dim lst As New List(Of String)

        Dim sqlCreate As New StringBuilder

        sqlCreate.AppendLine("CREATE TABLE " + sTableName + "(")
        sqlCreate.AppendLine("  [AttachmentID] [text]  Not NULL Primary Key, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [IssueEventID] [text]  Not NULL, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [AttachmentName] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [MediaType] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        ' Indexes the link column, so fetching every attachment of one event can use the index.
        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_IssueEventID On " + sTableName + " (IssueEventID)")
        lst.Add(sqlCreate.ToString)

        ' Delete then insert, leaving one tblSyncTables row for this table name.
        lst.Add("delete from tblSyncTables where TableName='" + sTableName + "'")
        lst.Add("Insert into tblSyncTables values ('" + sTableName + "',1)")

        Return lst

    End Function

End Class
