' Defines a lookup record with a GUID key, a description and an archive flag, together with the
' SQLite statements that create its table. The three overridden properties expose the description,
' table name and key through members declared on RecordCardBaseModel. GetCreateSQLite returns the
' CREATE TABLE statement followed by the pair that registers the table for sync.
Imports System.Text

Public Class InterestSourceModel
    Inherits Core.RecordCardBaseModel


    Public Sub New()
        MyBase.New()
        ' Sets the inherited Archive flag so a new record starts unarchived, which the Not NULL
        ' Archive column requires.
        Archive = False
    End Sub

    <Runtime.Serialization.DataMember()> Public Property InterestSource As Guid = Guid.NewGuid
    <Runtime.Serialization.DataMember()> Public Property InterestSourceDsc As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Returns the record's own description, so it changes whenever InterestSourceDsc is
            ' edited.
            Return InterestSourceDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' Returns the plain name even when the table was created with the Master suffix.
            Return "tblInterestSource"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' Returns the same GUID as InterestSource, so the generic key and the primary key
            ' column always agree.
            Return InterestSource
        End Get
    End Property

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim sTableName As String = "tblInterestSource"
        ' True gives tblInterestSourceMaster; False keeps tblInterestSource.
        If UseMasterDatabase Then
            sTableName = sTableName & "Master"
        End If

        Dim lst As New List(Of String)

        Dim sqlCreate As New StringBuilder

        sqlCreate.AppendLine("CREATE TABLE " + sTableName + "(")
        sqlCreate.AppendLine("  [InterestSource] [text]  Not NULL Primary Key, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [InterestSourceDsc] [nvarchar]  Not NULL, ") 'nvarchar  Not NULL,
        sqlCreate.AppendLine("  [Archive] [bit]  Not NULL, ") 'bit  Not NULL,
        sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sqlCreate.ToString)

        ' Delete then insert, so rerunning the statements leaves a single registration for this
        ' table.
        lst.Add("delete from tblSyncTables where TableName='" + sTableName + "'")
        lst.Add("Insert into tblSyncTables values ('" + sTableName + "',1)")

        Return lst

    End Function

End Class
