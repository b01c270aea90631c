' Describes a library entry such as a file, link or e-book, with text fields for placement and
' search, flags that control where it appears, and a numeric type from LibraryItemTypeEnum. As a
' record card it reports Title, tblLibraryItem and its Guid to the base class. GetCreateSQLite
' builds the table, adds indexes on LibraryItemType and TrainingContent, and then resets the
' table's tblSyncTables row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LibraryItemModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property LibraryItem As Guid = Guid.NewGuid
    <DataMember> Public Property Title As String = "" '  FileName without extension
    <DataMember> Public Property Description As String = "" '  Item Description
    <DataMember> Public Property Library As String = "" '  Parent Item
    <DataMember> Public Property Category As String = "" '  Category1 / ItemName
    <DataMember> Public Property Section As String = "" '  Category2
    <DataMember> Public Property URI As String = "" '  English Link
    <DataMember> Public Property URI2 As String = "" '  Welsh Link
    <DataMember> Public Property MediaType As String = ""
    <DataMember> Public Property Tags As String = ""

    ''' <summary>
    ''' ContactCategory and LibraryItemType are plain Integers stored in int columns.
    ''' LibraryItemType defaults to PublicResource, which is 1.
    ''' </summary>
    <DataMember> Public Property ContactCategory As Integer = 0
    <DataMember> Public Property LibraryItemType As Integer = LibraryItemTypeEnum.PublicResource
    ''' <summary>
    ''' These four flags map to bit columns declared NOT NULL, so every written row needs a value
    ''' for each of them.
    ''' </summary>
    <DataMember> Public Property TrainingContent As Boolean = False '  Show in Training Centre
    <DataMember> Public Property Publish As Boolean = False '  Shows in APP
    <DataMember> Public Property ShowAsNew As Boolean = False '  Shows as New in APP
    <DataMember> Public Property ShowAsUpdated As Boolean = False '  Shows as Updated in APP
    ''' <summary>
    ''' A Single stored in a real column, so fractional values are kept, unlike the Byte rating on
    ''' each log entry.
    ''' </summary>
    <DataMember> Public Property Rating As Single = 0
    <DataMember> Public Property SharedItem As Boolean = False

    ''' <summary>
    ''' The values start at 1, so the 0 that an unset Integer would hold matches no member.
    ''' </summary>
    Public Enum LibraryItemTypeEnum
        <System.ComponentModel.Description("Public Resource")> PublicResource = 1
        <System.ComponentModel.Description("Private Resource")> PrivateResource = 2
        <System.ComponentModel.Description("URL")> URL = 3
        <System.ComponentModel.Description("Scribe")> Scribe = 4
        <System.ComponentModel.Description("EBook (PDF)")> EBook_PDF = 5

    End Enum

    ''' <summary>
    ''' Uses Title as the display text, so a card with no title reports an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return Title
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblLibraryItem"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return LibraryItem
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblLibraryItem"
        ' True gives tblLibraryItemMaster, and both index names are built from that same name, for
        ' example tblLibraryItemMaster_TrainingContent.
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ReturnItem As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [LibraryItem] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [Title] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Description] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Library] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Category] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Section] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [URI] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [URI2] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [MediaType] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ContactCategory] [int]  Not NULL, ")
        sb.AppendLine("  [LibraryItemType] [int]  Not NULL, ")
        sb.AppendLine("  [TrainingContent] [bit]  Not NULL, ")
        sb.AppendLine("  [Publish] [bit]  Not NULL, ")
        sb.AppendLine("  [ShowAsNew] [bit]  Not NULL, ")
        sb.AppendLine("  [ShowAsUpdated] [bit]  Not NULL, ")
        sb.AppendLine("  [Rating] [real]  Not NULL, ")
        sb.AppendLine("  [SharedItem] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnItem.Add(sb.ToString)

        ' Each index gets a fresh StringBuilder, so each list entry holds exactly one statement.
        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_LibraryItemType On " & TableName & " (LibraryItemType)")
        ReturnItem.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TrainingContent On " & TableName & " (TrainingContent)")
        ReturnItem.Add(sb.ToString)

        'ITEM: Insert Initial/Default Values
        ReturnItem.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The second value here is 5, where the other models in these files insert 1; it is
        ' written by column position.
        ReturnItem.Add("Insert into tblSyncTables values ('" & TableName & "',5)")

        Return ReturnItem

    End Function

End Class
