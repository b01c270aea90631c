' Describes an issue classification as a lookup record made of a GUID key, a description and an
' archive flag, and supplies the SQLite statements that create its table. RecordTypeDsc,
' RecordTypeTable and RecordUniqueID return this record's description, table name and key through
' the RecordCardBaseModel members they override. GetCreateSQLite returns the table definition and
' then the statements that record it in tblSyncTables.
Imports System.Text

Public Class IssueClassificationModel
    Inherits Core.RecordCardBaseModel


    Public Sub New()
        MyBase.New()
        ' Archive is inherited; setting it here gives new records a definite False for the Not
        ' NULL Archive column.
        Archive = False
    End Sub

    <Runtime.Serialization.DataMember()> Public Property IssueClassification As Guid = Guid.NewGuid
    <Runtime.Serialization.DataMember()> Public Property IssueClassificationDsc As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Edits to IssueClassificationDsc show up here at once, since nothing is cached.
            Return IssueClassificationDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' This is the plain table name, even when the Master variant was created.
            Return "tblIssueClassification"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' The same value as the IssueClassification primary key.
            Return IssueClassification
        End Get
    End Property

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim sTableName As String = "tblIssueClassification"
        ' True gives tblIssueClassificationMaster, so both variants can exist side by side.
        If UseMasterDatabase Then
            sTableName = sTableName & "Master"
        End If

        Dim lst As New List(Of String)

        Dim sqlCreate As New StringBuilder

        sqlCreate.AppendLine("CREATE TABLE " + sTableName + "(")
        sqlCreate.AppendLine("  [IssueClassification] [text]  Not NULL Primary Key, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [IssueClassificationDsc] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [Archive] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sqlCreate.ToString)

        ' The delete makes the registration repeatable without leaving duplicate rows.
        lst.Add("delete from tblSyncTables where TableName='" + sTableName + "'")
        lst.Add("Insert into tblSyncTables values ('" + sTableName + "',1)")

        Return lst

    End Function

End Class
