' Describes an issue area as a lookup record with a GUID key, a description and an archive flag,
' and builds the SQLite statements for its table. The overridden members pass the description, the
' table name and the key to code written against RecordCardBaseModel. GetCreateSQLite creates the
' table, with no extra indexes, and then registers it in tblSyncTables.
Imports System.Text

Public Class IssueAreaModel
    Inherits Core.RecordCardBaseModel


    Public Sub New()
        MyBase.New()
        ' New areas start unarchived; the Archive column allows no NULL, so the flag must hold a
        ' value.
        Archive = False
    End Sub

    <Runtime.Serialization.DataMember()> Public Property IssueArea As Guid = Guid.NewGuid
    <Runtime.Serialization.DataMember()> Public Property IssueAreaDsc As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return IssueAreaDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' The Master suffix added in GetCreateSQLite is not reflected here.
            Return "tblIssueArea"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' Mirrors the IssueArea property, which is also the table's primary key.
            Return IssueArea
        End Get
    End Property

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim sTableName As String = "tblIssueArea"
        ' The suffix turns tblIssueArea into tblIssueAreaMaster.
        If UseMasterDatabase Then
            sTableName = sTableName & "Master"
        End If

        Dim lst As New List(Of String)

        Dim sqlCreate As New StringBuilder

        sqlCreate.AppendLine("CREATE TABLE " + sTableName + "(")
        sqlCreate.AppendLine("  [IssueArea] [text]  Not NULL Primary Key, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [IssueAreaDsc] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [Archive] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sqlCreate.ToString)

        ' Removing the old row first keeps one registration per table name.
        lst.Add("delete from tblSyncTables where TableName='" + sTableName + "'")
        lst.Add("Insert into tblSyncTables values ('" + sTableName + "',1)")

        Return lst

    End Function

End Class
