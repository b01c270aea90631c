' Describes a block of non-working time for an optional contact and service type within an
' academic year, keyed by its own Guid, and builds the SQLite statements that create its local
' table. GetCreateSQLite returns a create statement, six index statements and two tblSyncTables
' statements, which must run in that order. EntityGuid exposes ContactID under another name.
Imports System.Runtime.Serialization
Imports System.Text

Public Class NonWorkingTimeModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property NonWorkingTime As Guid = Guid.NewGuid

    <DataMember>
    Public Property ContactID As Guid? = Nothing

    <DataMember>
    Public Property ServiceType As Guid? = Nothing

    ''' <summary>
    ''' Unlike the nullable Guids, AcademicYear defaults to Guid.Empty, so its Not NULL column is
    ''' always filled even before a year is set.
    ''' </summary>
    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    ''' <summary>
    ''' Both dates take the clock at construction, so an untouched model spans a moment from
    ''' FromDate to ToDate rather than a full day.
    ''' </summary>
    <DataMember>
    Public Property FromDate As Date = Date.Now

    <DataMember>
    Public Property ToDate As Date = Date.Now

    <DataMember>
    Public Property LeaveType As Guid? = Nothing

    <DataMember>
    Public Property Description As String = ""

    <DataMember>
    Public Property Approved As Boolean = False

    ''' <summary>
    ''' This model declares Archive itself, since it inherits ListBaseModel rather than the record
    ''' card base the other two models use.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean = False

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblNonWorkingTime"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim Statements As New List(Of String)
        Dim sql As New StringBuilder

        sql.AppendLine("CREATE TABLE " & TableName & "(")
        sql.AppendLine("  [NonWorkingTime] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [ContactID] [text]  NULL, ")
        sql.AppendLine("  [ServiceType] [text]  NULL, ")
        sql.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        sql.AppendLine("  [FromDate] [datetime]  Not NULL, ")
        sql.AppendLine("  [ToDate] [datetime]  Not NULL, ")
        sql.AppendLine("  [LeaveType] [text]  NULL, ")
        sql.AppendLine("  [Description] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Approved] [bit]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Statements.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_LeaveType On " & TableName & " (LeaveType)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        ' With AcademicYear as the leading column, this index serves lookups by year and contact
        ' together as well as by year alone.
        sql.AppendLine("CREATE INDEX " & TableName & "_AcademicYearContactID On " & TableName & " (AcademicYear,ContactID)")
        Statements.Add(sql.ToString)

        sql = New StringBuilder
        sql.AppendLine("CREATE INDEX " & TableName & "_AcademicYearServiceType On " & TableName & " (AcademicYear,ServiceType)")
        Statements.Add(sql.ToString)

        Statements.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The trailing value written here is 3, unlike the 1 written for the other two tables.
        Statements.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        Return Statements
    End Function
    ''' <summary>
    ''' The contact whose time the block is (a venue's, a teacher's), as a new activity picks its
    ''' venue's blocks by it (ActivityPlanYearViewModel.DiariseNewActivityAsync); not stored.
    ''' </summary>
    Public ReadOnly Property EntityGuid As Guid?
        Get
            ' Returns Nothing whenever ContactID is unset, because the property is a plain
            ' pass-through with no fallback.
            Return ContactID
        End Get
    End Property

End Class
