Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Definition of an Issue.
''' Issues can either be created by a Customer (and created on their behalf), or created by an Xperios teams member.
''' Issues can either be Known issues, or unknown issues.
''' </summary>
Public Class IssueModel
    Inherits ListBaseModel

#Region "Constructor"

    ''' <summary>
    ''' Defaults come from property initializers: a new IssueID, both timestamps set to the
    ''' current local time, IssueStatus "A" (IssueStatusEnum.AwaitRelease), and IssueNo and
    ''' Rating both 0. IssueSeverity and IssueArea have no initializer, yet they are not Guid?
    ''' and their columns are Not NULL, so assign both before saving.
    ''' </summary>
    Public Sub New()
        MyBase.New()


    End Sub


#End Region

#Region "Table Constants"

    ''' <summary>
    ''' Issue Unique ID
    ''' </summary>
    <DataMember>
    Public Property IssueID As Guid = Guid.NewGuid

    ''' <summary>
    ''' Issue Summary
    ''' </summary>
    <DataMember>
    Public Property IssueSummary As String = ""

    ''' <summary>
    ''' Unique Issue Number that we can present to the user (mainly used for accessbility).
    ''' </summary>
    <DataMember>
    Public Property IssueNo As Integer = 0

    ''' <summary>
    ''' Customer of which this issue belongs to.
    ''' </summary>
    <DataMember>
    Public Property CustomerID As Guid? = Nothing

    ''' <summary>
    ''' Customer user that raised the issue (if raised by customer).
    ''' Will be empty if issue raised internally.
    ''' </summary>
    <DataMember>
    Public Property RaisedByZendevioID As Guid?

    ''' <summary>
    ''' The name of the user or contact that raised the issue.
    ''' Typically this would be looked up the ZendevioID, however there may be cases where it might not be there - in which case
    ''' we can put the name as free text here
    ''' </summary>
    <DataMember>
    Public Property RaisedByName As String = ""

    ''' <summary>
    ''' The email address to be used for communications of this issue.
    ''' Typically the system will look this up on the customer table, however the system may have an external contact raise an issue
    ''' in which we can supply it here.
    ''' </summary>
    <DataMember>
    Public Property RaisedByEmail As String = ""

    ''' <summary>
    ''' Date the issue was raised
    ''' </summary>
    <DataMember>
    Public Property IssueDateTime As Date = Date.Now

    ''' <summary>
    ''' Date the issue was last updated
    ''' </summary>
    <DataMember>
    Public Property LastUpdateDateTime As Date = Date.Now

    ''' <summary>
    ''' Current Status of the Issue (see IssueStatusEnum)
    ''' </summary>
    <DataMember>
    Public Property IssueStatus As String = "A"

    ''' <summary>
    ''' Issue Severity ID
    ''' This will be keyed off tblIssueSeverity
    ''' </summary>
    <DataMember>
    Public Property IssueSeverity As Guid

    ''' <summary>
    ''' Issue Classification ID
    ''' This will be keyed off tblIssueClassification
    ''' </summary>
    <DataMember>
    Public Property IssueClassification As Guid?


    ''' <summary>
    ''' Issue Team, this will be the team that is currently working on the issue.
    ''' This will be keyed off a team in tblIssueTeam
    ''' </summary>
    <DataMember>
    Public Property IssueTeam As Guid?

    ''' <summary>
    ''' The Xperios area that this issue is associated with.
    ''' This does not relate to a user team.
    ''' </summary>
    <DataMember>
    Public Property IssueArea As Guid

    ''' <summary>
    ''' Resolved Date
    ''' </summary>
    <DataMember>
    Public Property ResolvedDate As Date?

    ''' <summary>
    ''' If the issue is with an individual Xperios Contact, then the Contact ID will be noted here.
    ''' It will be empty if the issue is dealing with no particular contact and is being handled by either a team or a system user.
    ''' </summary>
    <DataMember>
    Public Property AllocatedToContactID As Guid?

    ''' <summary>
    ''' The Zendevio user the issue is allocated to (V5's field, as in its syncIssueModel).
    ''' </summary>
    <DataMember>
    Public Property AllocatedToZendevioID As Guid?

    ''' <summary>
    ''' User Rating
    ''' </summary>
    <DataMember>
    Public Property Rating As Byte = 0

    ''' <summary>
    ''' Archived
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean = False

    ''' <summary>
    ''' The details given when the issue is edited: its description, the model and serial number
    ''' of what it concerns, the hours discussed, who it is for, and the reason for the edit.
    ''' </summary>
    <DataMember>
    Public Property Description As String = ""
    <DataMember>
    Public Property ModelNumber As String = ""
    <DataMember>
    Public Property HoursDiscussed As Decimal = 0
    <DataMember>
    Public Property SerialNumber As String = ""
    <DataMember>
    Public Property IssueFor As String = ""
    <DataMember>
    Public Property EditReason As String = ""


#End Region

#Region "SQLite Table Create Code"

    ''' <summary>
    ''' Returns, in order, the CREATE TABLE, eight CREATE INDEX statements and the sync
    ''' registration. With UseMasterDatabase every name gains "Master", for example
    ''' tblIssueMaster and tblIssueMaster_CustomerID. CREATE TABLE has no IF NOT EXISTS, so the
    ''' list must run against a database without this table.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim vTableName As String = "tblIssue"
        If UseMasterDatabase = True Then vTableName &= "Master"

        Dim vList As New List(Of String)
        Dim vSB As New StringBuilder
        ' Nullable columns match the Guid? and Date? properties. If a nullable property is
        ' written to a Not NULL column while it holds Nothing, the insert fails, so keep the
        ' class and the table in step when adding a field.
        vSB.AppendLine("CREATE TABLE " & vTableName & "(")
        vSB.AppendLine("  [IssueID] [text]  Not NULL Primary Key, ")
        vSB.AppendLine("  [IssueSummary] [nvarchar]  Not NULL, ")
        ' There is no unique constraint or index on IssueNo, so its uniqueness depends on
        ' whoever assigns it. Every new instance starts at 0.
        vSB.AppendLine("  [IssueNo] [int]  Not NULL, ")
        vSB.AppendLine("  [CustomerID] [text]  NULL, ")
        vSB.AppendLine("  [RaisedByZendevioID] [text]  NULL, ")
        vSB.AppendLine("  [RaisedByName] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [RaisedByEmail] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [IssueDateTime] [datetime]  Not NULL, ")
        vSB.AppendLine("  [LastUpdateDateTime] [datetime]  Not NULL, ")
        vSB.AppendLine("  [IssueStatus] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [IssueSeverity] [text]  Not NULL, ")
        vSB.AppendLine("  [IssueClassification] [text]  NULL, ")
        vSB.AppendLine("  [IssueTeam] [text]  NULL, ")
        vSB.AppendLine("  [IssueArea] [text]  Not NULL, ")
        vSB.AppendLine("  [ResolvedDate] [datetime]  NULL, ")
        vSB.AppendLine("  [AllocatedToContactID] [text]  NULL, ")
        ' Rating is a Byte, so its values run from 0 to 255.
        vSB.AppendLine("  [Rating] [tinyint]  Not NULL, ")
        vSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' These three trailing columns appear in every table these models create.
        vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        vList.Add(vSB.ToString)


        ' There is one single-column index for each optional or foreign-key column plus
        ' IssueStatus. There is none on IssueNo or the date columns. Each index name includes
        ' the table name because SQLite index names must be unique within a database.
        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_AllocatedToContactID On " & vTableName & " (AllocatedToContactID)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_CustomerID On " & vTableName & " (CustomerID)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueArea On " & vTableName & " (IssueArea)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueClassification On " & vTableName & " (IssueClassification)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueSeverity On " & vTableName & " (IssueSeverity)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueTeam On " & vTableName & " (IssueTeam)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_RaisedByZendevioID On " & vTableName & " (RaisedByZendevioID)")
        vList.Add(vSB.ToString)

        vSB = New StringBuilder
        vSB.AppendLine("CREATE INDEX " & vTableName & "_IssueStatus On " & vTableName & " (IssueStatus)")
        vList.Add(vSB.ToString)

        ' Delete, then insert, so that rerunning the setup leaves exactly one tblSyncTables
        ' row. The insert supplies values by position, so tblSyncTables must have exactly
        ' these two columns.
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',1)")

        Return vList

    End Function

#End Region

#Region "Enum"

    ''' <summary>
    ''' Issue Status Enum
    ''' </summary>
    Public Class IssueStatusEnum

        ''' <summary>
        ''' Issue Status: Awaiting Release
        ''' </summary>
        Public Const AwaitRelease As String = "A"

        ''' <summary>
        ''' Issue Status: Closed
        ''' </summary>
        Public Const Closed As String = "C"

        ''' <summary>
        ''' Issue Status: In Development
        ''' </summary>
        Public Const InDevelopment As String = "D"

        ''' <summary>
        ''' Issue Status: Feature Request
        ''' </summary>
        Public Const FeatureRequest As String = "F"

        ''' <summary>
        ''' Issue Status: Help Desk (issue being asisted by HD)
        ''' </summary>
        Public Const HelpDesk As String = "H"

        ''' <summary>
        ''' Issue Status: Requires Consultation
        ''' </summary>
        Public Const RequiresConsultation As String = "N"

        ''' <summary>
        ''' Issue Status: Resolved
        ''' </summary>
        Public Const Resolved As String = "R"


        ''' <summary>
        ''' Issue Status: With Team
        ''' </summary>
        Public Const WithTeam As String = "T"

        ''' <summary>
        ''' Issue Status: With User
        ''' </summary>
        Public Const WithUser As String = "U"

        ''' <summary>
        ''' Issue Status: Awaiting Development
        ''' </summary>
        Public Const AwaitingDevelopment As String = "W"


    End Class

#End Region

End Class
