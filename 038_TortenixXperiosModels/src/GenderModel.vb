' Defines a gender record with a generated key, a description, a self-identify flag and a pronoun
' text. It exposes them through the record-card overrides for description, table name and unique
' ID. GetCreateSQLite returns the scripts that create the SQLite table, with one column per
' property plus archive, deletion and timestamp columns, and register it in tblSyncTables.
Imports System.Text
Imports System.Runtime.Serialization

Public Class GenderModel : Inherits Core.RecordCardBaseModel

    <DataMember>
    Public Property Gender As Guid = Guid.NewGuid

    <DataMember>
    Public Property GenderDsc As String = ""

    ''' <summary>
    ''' The Boolean maps to the bit column SelfIdentify.
    ''' </summary>
    <DataMember>
    Public Property SelfIdentify As Boolean = False


    ''' <summary>
    ''' Defaults to an empty string rather than Nothing, which fits the Pronoun column declared NOT
    ''' NULL.
    ''' </summary>
    <DataMember>
    Public Property Pronoun As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return GenderDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblGender"
        End Get
    End Property
    ''' <summary>
    ''' Uses the Gender key, so the unique ID and the primary key column carry the same value.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Gender
        End Get
    End Property

    Public Sub New()
        MyBase.New
        ' Applied after the base constructor, so new records always begin unarchived.
        Archive = False
    End Sub

    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblGender"
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [Gender] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [GenderDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [SelfIdentify] [bit]  Not NULL, ")
        SB.AppendLine("  [Pronoun] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)


        ' Removing any earlier row before inserting keeps exactly one tblSyncTables entry for this
        ' table.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Scripts
    End Function


End Class
