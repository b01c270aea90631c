' Holds one saved query as a serializable record and supplies the SQLite script that creates its
' table. The DataMember properties carry the row's values. The three overrides point the
' record-card base class at QueryDsc, the table name and QueryID. The constructor gives each of
' the model's own NOT NULL columns a non-null default. GetCreateSQLite is shared, so setup code
' can call it before any instance exists.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class QueryModel
    Inherits RecordCardBaseModel


#Region "Fields"
    <DataMember> Public Property QueryID As Guid
    <DataMember> Public Property QueryDsc As String
    <DataMember> Public Property QueryFullDsc As String
    <DataMember> Public Property Share As Boolean
    ''' <summary>
    ''' Stored as a plain Integer; QueryTypeEnum supplies the meaningful values, and the
    ''' constructor's default General converts to 1.
    ''' </summary>
    <DataMember> Public Property QueryType As Integer
    <DataMember> Public Property Tags As String
    <DataMember> Public Property Author As String
    <DataMember> Public Property QuerySQL As String
    ''' <summary>
    ''' Holds a QuerySectionEnum value as its Integer, so the number written is the enum's assigned
    ''' value, not its position in the list.
    ''' </summary>
    <DataMember> Public Property QuerySection As Integer
    <DataMember> Public Property QuerySubSection As String
#End Region

#Region "Inherited Properties"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Returns the user-entered description, which is empty on a new instance until
            ' QueryDsc is set.
            RecordTypeDsc = QueryDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            RecordTypeTable = "tblQuery"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            RecordUniqueID = QueryID
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Values are assigned explicitly and not in listing order: Consultation is 2 while CRM is 10.
    ''' A new section therefore needs an unused number rather than the next one down the list. The
    ''' Description attributes give the display text.
    ''' </summary>
    Public Enum QuerySectionEnum
        <Description("System")> System = 0
        <Description("Finance")> Finance = 1
        <Description("CRM")> CRM = 10
        <Description("Pupils")> Pupils = 11
        <Description("Teachers")> Teachers = 12
        <Description("Resources")> Resources = 13
        <Description("Schools")> Schools = 14
        <Description("Consultation")> Consultation = 2
        <Description("Contacts")> Contacts = 3
        <Description("Debtors")> Debtors = 4
        <Description("Events")> Events = 5
        <Description("Auditions")> Auditions = 6
        <Description("Exam Sessions")> ExamsSessions = 7
        <Description("Study")> Study = 8
        <Description("Groups")> Groups = 9
    End Enum

    Public Enum QueryTypeEnum
        <Description("General Query")> General = 1
        <Description("Report")> Report = 2
        <Description("Marketing List")> MarketingList = 3


    End Enum

    ''' <summary>
    ''' Gives each new instance its own Guid key, so instances created one after another have
    ''' distinct RecordUniqueID values. Strings are set to empty rather than Nothing to match the
    ''' NOT NULL columns.
    ''' </summary>
    Public Sub New()
        QueryID = Guid.NewGuid
        QueryDsc = ""
        QueryFullDsc = ""
        Share = False
        QueryType = QueryTypeEnum.General
        Tags = ""
        Author = ""
        QuerySQL = ""
        ' 0 is QuerySectionEnum.System.
        QuerySection = 0
        QuerySubSection = ""
        Archive = False

    End Sub

    ''' <summary>
    ''' Returns three statements to run in order. With UseMasterDatabase True they are CREATE TABLE
    ''' tblQueryMaster(...), delete from tblSyncTables where TableName='tblQueryMaster', then Insert
    ''' into tblSyncTables values ('tblQueryMaster',1). The CREATE has no IF NOT EXISTS, so it
    ''' expects the table to be absent.
    ''' </summary>
    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblQuery"
        If UseMasterDatabase Then TableName = TableName & "Master"


        GetCreateSQLite = New List(Of String)
        Dim ReturnString As New StringBuilder

        ReturnString.AppendLine("CREATE TABLE " & TableName & "(")
        ' The Guid key is kept as text; the bracketed type names are passed to SQLite exactly as
        ' written.
        ReturnString.AppendLine("  [QueryID] [text]  Not NULL Primary Key, ")
        ReturnString.AppendLine("  [QueryDsc] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [QueryFullDsc] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [Share] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [QueryType] [int]  Not NULL, ")
        ReturnString.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [Author] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [QuerySQL] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [QuerySection] [int]  Not NULL, ")
        ReturnString.AppendLine("  [QuerySubSection] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' These last three columns are not properties of this class, but they close every create
        ' script in this document.
        ReturnString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ReturnString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ReturnString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        GetCreateSQLite.Add(ReturnString.ToString)
        ' Deleting first means the following insert leaves exactly one registration row for this
        ' table, even when the script is rerun.
        GetCreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The insert is positional, so tblSyncTables must take two values in this order: the table
        ' name, then 1.
        GetCreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


    End Function
End Class
