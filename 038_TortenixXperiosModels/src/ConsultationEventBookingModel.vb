' Describes one booking row as a serializable model with data-contract members, and produces the
' SQLite statements that build its table. GetCreateSQLite is shared, so it runs without an
' instance. It picks the table name, builds the CREATE TABLE text, adds one index per reference
' column, then re-registers the table in tblSyncTables. The property defaults give a new instance
' values that fit the table's Not NULL columns.
Imports System.CodeDom
Imports System.Runtime.Serialization
Imports System.Text

''' <summary>
''' Each new instance gets a fresh random key from Guid.NewGuid(). The three reference keys start as
''' Guid.Empty, so they must be set before the row points at real records.
''' </summary>
Public Class ConsultationEventBookingModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

 'This model has been manually generated.

    <DataMember()>
    Public Property ConsultationEventBooking As Guid = Guid.NewGuid()
    <DataMember()>
    Public Property ConsultationEventSession As Guid = Guid.Empty
    <DataMember()>
    Public Property ContactID As Guid = Guid.Empty
    <DataMember()>
    Public Property TuitionApplicant As Guid = Guid.Empty
    <DataMember()>
    Public Property SessionNo As Integer = 0
    ''' <summary>
    ''' DateBooked takes the clock time when the object is constructed, not when it is saved.
    ''' </summary>
    <DataMember()>
    Public Property DateBooked As DateTime = DateTime.Now
    <DataMember()>
    Public Property Notes As String = ""
    ''' <summary>
    ''' The nullable dates, this one and the two below, map to the columns declared NULL. Every
    ''' other property maps to a Not NULL column.
    ''' </summary>
    <DataMember()>
    Public Property ContactJoined As DateTime? = Nothing
    <DataMember()>
    Public Property TeacherPresentAtStart As Boolean = False
    <DataMember()>
    Public Property Rating As Byte = 0
    <DataMember()>
    Public Property Comment As String = ""
    <DataMember()>
    Public Property NotificationSent As DateTime? = Nothing
    <DataMember()>
    Public Property ReminderSent As DateTime? = Nothing

    ''' <summary>
    ''' Gets a list of SQL statements to Create all the tables and indexes
    ''' </summary>
    ''' <param name="UseMasterDatabase">If you are saving to the master database->True</param>
    ''' <returns>List(Of String)</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim strTableName As String = "tblConsultationEventBooking"
        ' With True the suffix gives "tblConsultationEventBookingMaster", and that name is then
        ' used in the table, every index name and both sync statements.
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If
        Dim SQL As New List(Of String)
        Dim strCreate As New StringBuilder
        'Create the table
        strCreate.AppendLine("CREATE TABLE " & strTableName & "(")
            strCreate.AppendLine("  [ConsultationEventBooking] [text]  Not NULL Primary Key, ")
            strCreate.AppendLine("  [ConsultationEventSession] [text]  Not NULL, ")
            strCreate.AppendLine("  [ContactID] [text]  Not NULL, ")
            strCreate.AppendLine("  [TuitionApplicant] [text]  Not NULL, ")
            strCreate.AppendLine("  [SessionNo] [int]  Not NULL, ")
            strCreate.AppendLine("  [DateBooked] [datetime]  Not NULL, ")
            strCreate.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
            strCreate.AppendLine("  [ContactJoined] [datetime]  NULL, ")
            strCreate.AppendLine("  [TeacherPresentAtStart] [bit]  Not NULL, ")
            strCreate.AppendLine("  [Rating] [tinyint]  Not NULL, ")
            strCreate.AppendLine("  [Comment] [nvarchar]  Not NULL, ")
            strCreate.AppendLine("  [NotificationSent] [datetime]  NULL, ")
            strCreate.AppendLine("  [ReminderSent] [datetime]  NULL, ")
            strCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            strCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            strCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQL.Add(strCreate.ToString)
        'Add indexs on foreign keys
        strCreate = New StringBuilder
    ' Each index is named after the table plus the column, e.g.
    ' "tblConsultationEventBooking_ContactID", so the plain and master tables get distinct index
    ' names.
    strCreate.AppendLine("CREATE INDEX " & strTableName & "_ConsultationEventSession On " & strTableName & " (ConsultationEventSession)")
    SQL.Add(strCreate.ToString)
    strCreate = New StringBuilder
    strCreate.AppendLine("CREATE INDEX " & strTableName & "_ContactID On " & strTableName & " (ContactID)")
    SQL.Add(strCreate.ToString)
    strCreate = New StringBuilder
    strCreate.AppendLine("CREATE INDEX " & strTableName & "_TuitionApplicant On " & strTableName & " (TuitionApplicant)")
    SQL.Add(strCreate.ToString)

        'Add sync code
        SQL.Add("delete from tblSyncTables where TableName='" & strTableName & "'")
        ' Deleting any existing row for the table first means that running the list again leaves a
        ' single registration row rather than a duplicate.
        SQL.Add("Insert into tblSyncTables values ('" & strTableName & "',1)")


        Return SQL
    End Function

End Class
