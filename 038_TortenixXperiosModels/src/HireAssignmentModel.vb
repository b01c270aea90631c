' Describes one assignment of a resource to a hire, with optional dates for assignment, provision,
' return and due return, plus free-text notes. The constructor gives a new GUID key, empty HireID
' and ResourceID and no dates. GetCreateSQLite is a shared helper that returns, in order, the
' SQLite statements that create the matching table, index its HireID and ResourceID columns and
' register the table in tblSyncTables.
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class HireAssignmentModel
    Inherits ListBaseModel

#Region "Fields"

    Private _HireAssignment As Guid
    Private _HireID As Guid
    Private _ResourceID As Guid
    ''' <summary>
    ''' Each date can be Nothing, matching the NULL date columns in GetCreateSQLite.
    ''' </summary>
    Private _DateAssigned As DateTime?
    Private _DateProvided As DateTime?
    Private _DateReturned As DateTime?
    Private _DateReturnDue As DateTime?
    Private _Notes As String

#End Region

#Region "Properties"

    <Runtime.Serialization.DataMember()>
    Public Property HireAssignment As Guid
        Get
            Return _HireAssignment
        End Get
        Set(value As Guid)
            _HireAssignment = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property HireID As Guid
        Get
            Return _HireID
        End Get
        Set(value As Guid)
            _HireID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property ResourceID As Guid
        Get
            Return _ResourceID
        End Get
        Set(value As Guid)
            _ResourceID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property DateAssigned As DateTime?
        Get
            Return _DateAssigned
        End Get
        Set(value As DateTime?)
            _DateAssigned = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property DateProvided As DateTime?
        Get
            Return _DateProvided
        End Get
        Set(value As DateTime?)
            _DateProvided = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property DateReturned As DateTime?
        Get
            Return _DateReturned
        End Get
        Set(value As DateTime?)
            _DateReturned = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property DateReturnDue As DateTime?
        Get
            Return _DateReturnDue
        End Get
        Set(value As DateTime?)
            _DateReturnDue = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            _Notes = value
        End Set
    End Property

#End Region

    Public Sub New()
        Me.HireAssignment = Guid.NewGuid
        ' Guid.Empty is a real value, so it satisfies the NOT NULL columns even before a hire or
        ' resource is set.
        Me.HireID = Guid.Empty
        Me.ResourceID = Guid.Empty

        Me.DateAssigned = Nothing
        Me.DateProvided = Nothing
        Me.DateReturned = Nothing
        Me.DateReturnDue = Nothing
        ' Starts empty rather than Nothing, which fits the NOT NULL Notes column.
        Me.Notes = ""
    End Sub

    ''' <summary>
    ''' Returns the statements without running them; they must be executed in list order, because
    ''' the indexes need the table and the sync insert must follow its delete.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tableName As String = "tblHireAssignment"
        ' With UseMasterDatabase True the name becomes tblHireAssignmentMaster, and that name is
        ' then used for the table, both index names and the sync row.
        If UseMasterDatabase = True Then tableName += "Master"

        ' Return list
        Dim ret As New List(Of String)

        'Create Table
        Dim s As New StringBuilder
        s.AppendLine("CREATE TABLE " & tableName & "(")
        ' GUIDs are stored as text; the last three columns, RecordDeleted, ModifiedDateTime and
        ' LastSyncDateTime, have no property in this class.
        s.AppendLine("  [HireAssignment] [text]  Not NULL Primary Key, ")
        s.AppendLine("  [HireID] [text]  Not NULL, ")
        s.AppendLine("  [ResourceID] [text]  Not NULL, ")
        s.AppendLine("  [DateAssigned] [datetime]  NULL, ")
        s.AppendLine("  [DateProvided] [datetime]  NULL, ")
        s.AppendLine("  [DateReturned] [datetime]  NULL, ")
        s.AppendLine("  [DateReturnDue] [datetime]  NULL, ")
        s.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        s.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        s.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        s.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(s.ToString)

        'Create Index - HireID
        s = New StringBuilder
        ' Index names carry the table name, e.g. tblHireAssignment_HireID, so the Master and
        ' non-Master tables get distinct index names.
        s.AppendLine("CREATE INDEX " & tableName & "_HireID On " & tableName & " (HireID)")
        ret.Add(s.ToString)

        'Create Index - ResourceID
        s = New StringBuilder
        s.AppendLine("CREATE INDEX " & tableName & "_ResourceID On " & tableName & " (ResourceID)")
        ret.Add(s.ToString)

        'Setup Sync Table
        ret.Add("delete from tblSyncTables where TableName='" & tableName & "'")
        ' The delete just before this insert keeps one tblSyncTables row per table name when the
        ' script runs again; the insert gives values by position, so it relies on tblSyncTables
        ' having exactly two columns.
        ret.Add("Insert into tblSyncTables values ('" & tableName & "',1)")

        Return ret
    End Function

End Class
