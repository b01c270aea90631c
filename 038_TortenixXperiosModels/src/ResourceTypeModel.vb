' Holds a resource type, keyed by its own Guid and tied to a resource group, as a serializable
' list record with its own Archive flag. The constructor fills each Not NULL column with a value.
' GetCreateSQLite returns the create-table statement, an index on ResourceGroup, and then the
' tblSyncTables refresh, in the order they must run.
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class ResourceTypeModel
    Inherits ListBaseModel


    ''' <summary>
    ''' The ID of the record
    ''' </summary>
    <DataMember()>
    Public Property ResourceType As Guid
    ''' <summary>
    ''' Description of the resource type
    ''' </summary>
    <DataMember()>
    Public Property ResourceTypeDsc As String
    ''' <summary>
    ''' The resource group this type belongs to
    ''' </summary>
    <DataMember()>
    Public Property ResourceGroup As Guid
    ''' <summary>
    ''' Archive This item
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean


    Public Sub New()
        ResourceType = Guid.NewGuid
        ResourceTypeDsc = ""
        ResourceGroup = Guid.Empty
        Archive = False

    End Sub
    ''' <summary>
    ''' The ResourceGroup index serves lookups of the types in one group. With UseMasterDatabase,
    ''' the table name and the index name both gain the Master suffix.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim lTable = "tblResourceType"
        If UseMasterDatabase Then
            lTable += "Master"
        End If
        Dim lReturn As New List(Of String)
        Dim lSB As New StringBuilder()
        lSB.AppendLine("CREATE TABLE " & lTable & "(")
        lSB.AppendLine("  [ResourceType] [text]  Not NULL Primary Key, ")
        lSB.AppendLine("  [ResourceTypeDsc] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [ResourceGroup] [text]  Not NULL, ")
        lSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        lSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        lSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        lSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lReturn.Add(lSB.ToString())

        lSB = New StringBuilder()
        lSB.AppendLine("CREATE INDEX " & lTable & "_ResourceGroup On " & lTable & " (ResourceGroup)")
        lReturn.Add(lSB.ToString())


        ' Delete then insert keeps one tblSyncTables row per table name, so rerunning the script
        ' does not duplicate it.
        lReturn.Add("delete from tblSyncTables where TableName='" & lTable & "'")
        lReturn.Add("Insert into tblSyncTables values ('" & lTable & "',1)")


        Return lReturn

    End Function

End Class
