Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Definition of an event that has happened to an Issue.
''' Typically used to record a system event (e.g. "New Note By User", "New Note By Xperios") but can be used for any event.
''' </summary>
Public Class IssueEventModel
    Inherits ListBaseModel

#Region "Constructor"

    ''' <summary>
    ''' Defaults come from the property initializers, which run on every construction. Each
    ''' instance gets a new IssueEventID and the current local time. EventType starts as "H"
    ''' (EventTypeEnum.HelpDeskPost). IssueID points at no issue until it is assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub


#End Region

#Region "Table Constants"

    ''' <summary>
    ''' Unique Event ID
    ''' </summary>
    <DataMember>
    Public Property IssueEventID As Guid = Guid.NewGuid

    ''' <summary>
    ''' ID of the Issue this event belongs to
    ''' </summary>
    <DataMember>
    Public Property IssueID As Guid = Guid.Empty

    ''' <summary>
    ''' User (if any) that created the event
    ''' </summary>
    <DataMember>
    Public Property RaisedByZendevioID As Guid? = Nothing

    ''' <summary>
    ''' The author of the event as V5 records it (its syncIssueEventModel's fields).
    ''' </summary>
    <DataMember>
    Public Property AuthorZendevioID As Guid = Guid.Empty
    <DataMember>
    Public Property AuthorName As String = ""

    ''' <summary>
    ''' The name of the user that created the event.
    ''' </summary>
    <DataMember>
    Public Property RaisedByName As String = ""

    ''' <summary>
    ''' Event Detail (if not a system event, this will be the note. If it is a system event, this will be the event description)
    ''' </summary>
    <DataMember>
    Public Property IssueEventDetail As String = ""

    ''' <summary>
    ''' The date/time at which the event happened.
    ''' </summary>
    <DataMember>
    Public Property IssueEventDateTime As Date = Date.Now

    ''' <summary>
    ''' The type of event.
    ''' This will be drawn from IssueEventModel.EventTypeEnum
    ''' (e.g. "H" = help desk post, "P" = private note (only shared with the client), "S" = shared note (shared with Xperios user teams), "U" = user post).
    ''' </summary>
    <DataMember>
    Public Property EventType As String = "H"

    ''' <summary>
    ''' Sentiment of the event
    ''' </summary>
    <DataMember>
    Public Property Sentiment As Decimal = 0

    ''' <summary>
    ''' Vote (User selectable as "Up Vote" or "Down Vote" in app)
    ''' </summary>
    <DataMember>
    Public Property Vote As Boolean = False

#End Region

#Region "SQLite Table Create Code"

    ''' <summary>
    ''' Returns the statements to run in order on a SQLite database: create the table, create
    ''' its index, then replace its row in tblSyncTables. With UseMasterDatabase the table is
    ''' tblIssueEventMaster instead of tblIssueEvent. CREATE TABLE has no IF NOT EXISTS, so the
    ''' table must not already exist.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim vTableName As String = "tblIssueEvent"
        If UseMasterDatabase = True Then vTableName &= "Master"

        Dim vList As New List(Of String)
        Dim vSB As New StringBuilder
        ' SQLite takes its type affinity from these bracketed type names, and [nvarchar] sets
        ' no length limit. [decimal] gives Sentiment NUMERIC affinity, so it is read back as
        ' an integer or floating-point value, not an exact Decimal.
        vSB.AppendLine("CREATE TABLE " & vTableName & "(")
        vSB.AppendLine("  [IssueEventID] [text]  Not NULL Primary Key, ")
        vSB.AppendLine("  [IssueID] [text]  Not NULL, ")
        vSB.AppendLine("  [RaisedByZendevioID] [text]  NULL, ")
        vSB.AppendLine("  [RaisedByName] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [IssueEventDetail] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [IssueEventDateTime] [datetime]  Not NULL, ")
        vSB.AppendLine("  [EventType] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [Sentiment] [decimal]  Not NULL, ")
        vSB.AppendLine("  [Vote] [bit]  Not NULL, ")
        ' These three trailing columns are the same in every table these models create, so
        ' keep them in step.
        vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        ' Index names share one namespace per SQLite database, so the name includes the table
        ' name. For example, tblIssueEventMaster_IssueID does not clash with
        ' tblIssueEvent_IssueID.
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueID On " & vTableName & " (IssueID)")
        vList.Add(vSB.ToString)

        ' Deleting before inserting keeps a single registration row when the statements are
        ' run again. The insert names no columns, so tblSyncTables must have exactly these two
        ' columns in this order.
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',1)")

        Return vList

    End Function

#End Region

#Region "Enum"

    ''' <summary>
    ''' Event Type Enum
    ''' </summary>
    Public Class EventTypeEnum

        ''' <summary>
        ''' Help Desk Post
        ''' </summary>
        Public Const HelpDeskPost As String = "H"

        ''' <summary>
        ''' Note (only shared with the Client)
        ''' </summary>
        Public Const PrivateNote As String = "P"

        ''' <summary>
        ''' Note (shared with Xperios User Teams)
        ''' </summary>
        Public Const SharedNote As String = "S"

        ''' <summary>
        ''' Post from User (shared with Xperios User Teams)
        ''' </summary>
        Public Const UserPost As String = "U"

    End Class

#End Region

End Class
