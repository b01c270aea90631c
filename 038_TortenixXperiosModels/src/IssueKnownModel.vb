Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Error codes that we track through a known or unknown issue
''' </summary>
Public Class IssueKnownModel
    Inherits RecordCardBaseModel

#Region "Constructor"

    ''' <summary>
    ''' Every field is set here rather than by initializers. Status starts as "I"
    ''' (StatusEnum.Investigating). The three optional dates start as Nothing, which matches
    ''' their NULL columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        IssueKnown = Guid.NewGuid
        IssueDsc = ""
        IssueFullDsc = ""
        Status = "I"
        DateCreated = Date.Now
        DateExpected = Nothing
        DateResolved = Nothing
        DateRead = Nothing
        Archive = False
    End Sub

#End Region

#Region "Table Constants"

    ''' <summary>
    ''' Unique ID for the known issue
    ''' </summary>
    <DataMember>
    Public Property IssueKnown As Guid

    ''' <summary>
    ''' Dsc of issue (short)
    ''' </summary>
    <DataMember>
    Public Property IssueDsc As String

    ''' <summary>
    ''' Dsc of issue (long)
    ''' </summary>
    <DataMember>
    Public Property IssueFullDsc As String

    ''' <summary>
    ''' Status of the Issue (see StatusEnum)
    ''' </summary>
    <DataMember>
    Public Property Status As String

    ''' <summary>
    ''' Date that the issue was created
    ''' </summary>
    <DataMember>
    Public Property DateCreated As Date

    ''' <summary>
    ''' Expected Resolution Date
    ''' </summary>
    <DataMember>
    Public Property DateExpected As Date?

    ''' <summary>
    ''' Date read
    ''' </summary>
    <DataMember>
    Public Property DateRead As Date?

    ''' <summary>
    ''' Date that the issue was resolved
    ''' </summary>
    <DataMember>
    Public Property DateResolved As Date?

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return IssueDsc
        End Get
    End Property

    ''' <summary>
    ''' Returns the base table name even when the Master copy is in use; only GetCreateSQLite
    ''' adds the suffix.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblIssueKnown"
        End Get
    End Property

    ''' <summary>
    ''' The primary key value, which is the same Guid as the IssueKnown column.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return IssueKnown
        End Get
    End Property

#End Region

#Region "SQLite Table Create Code"

    ''' <summary>
    ''' Builds the table and its sync registration only. No index is created, so any lookup
    ''' other than by IssueKnown scans the table. With UseMasterDatabase the name becomes
    ''' tblIssueKnownMaster. The table must not already exist.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim vTableName As String = "tblIssueKnown"
        If UseMasterDatabase = True Then vTableName &= "Master"

        Dim vList As New List(Of String)
        Dim vSB As New StringBuilder
        vSB.AppendLine("CREATE TABLE " & vTableName & "(")
        vSB.AppendLine("  [IssueKnown] [text]  Not NULL Primary Key, ")
        vSB.AppendLine("  [IssueDsc] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [IssueFullDsc] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        vSB.AppendLine("  [DateCreated] [datetime]  Not NULL, ")
        vSB.AppendLine("  [DateExpected] [datetime]  NULL, ")
        vSB.AppendLine("  [DateResolved] [datetime]  NULL, ")
        vSB.AppendLine("  [DateRead] [datetime]  NULL, ")
        vSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        vList.Add(vSB.ToString)

        ' Run the delete before the insert so that repeated setup leaves one row for this
        ' table. The insert is positional, so it relies on tblSyncTables having exactly two
        ' columns.
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',1)")

        Return vList

    End Function

#End Region

#Region "Enum"

    ''' <summary>
    ''' These are string constants, not an Enum, so Status is stored as a single letter and
    ''' nothing here rejects any other letter.
    ''' </summary>
    Public Class StatusEnum

        ''' <summary>
        ''' Issue is open and is under investigation
        ''' </summary>
        Public Const Investigating As String = "I"

        ''' <summary>
        ''' Issue is open but not under investigation
        ''' </summary>
        Public Const Open As String = "O"

        ''' <summary>
        ''' Issue is resolved and/or closed.
        ''' </summary>
        Public Const Resolved As String = "R"

    End Class

#End Region


End Class
