' Describes a consultation event as a serializable record-card model that also carries its service
' types and sessions as child lists. The overridden read-only properties report the description,
' the fixed table name and the key for the record card. GetCreateSQLite builds the SQLite table,
' an index on AcademicYear and the tblSyncTables registration, in the same steps as the booking
' model. The two Add functions create a child already linked to this event's key, append it to the
' matching list and hand it back for the caller to fill in.
Imports System.CodeDom
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text

Public Class ConsultationEventModel
    Inherits Tortenix.Xperios.Core.RecordCardBaseModel
    'This model has been manually generated.

    <DataMember()>
    Public Property ConsultationEvent As Guid = Guid.NewGuid()
    <DataMember()>
    Public Property ConsultationEventDsc As String = ""
    <DataMember()>
    Public Property Virtual As Boolean = False
    <DataMember()>
    Public Property FromDate As DateTime = DateTime.Now
    <DataMember()>
    Public Property ToDate As DateTime = DateTime.Now
    <DataMember()>
    Public Property AcademicYear As Guid? = Nothing
    <DataMember()>
    Public Property ContactFrom As DateTime? = Nothing
    <DataMember()>
    Public Property ContactTo As DateTime? = Nothing
    <DataMember()>
    Public Property TimeSlotDuration As Integer = 0
    <DataMember()>
    Public Property GapDuration As Integer = 0
    <DataMember()>
    Public Property ConsultationOpen As Boolean = False
    ''' <summary>
    ''' FilterType holds a FilterTypeEnum value stored as a Byte, and the default 1 is Contact.
    ''' </summary>
    <DataMember()>
    Public Property FilterType As Byte = 1
    <DataMember()>
    Public Property AutomaticTermination As Boolean = False
    <DataMember()>
    Public Property NotificationFrequency As Byte = 0
    ''' <summary>
    ''' ServiceType starts as Nothing and maps to the nullable nchar column.
    ''' </summary>
    <DataMember()>
    Public Property ServiceType As String = Nothing
    ''' <summary>
    ''' The child lists start empty rather than Nothing, so the Add functions can append straight
    ''' away. They are serialized with the event but have no columns in its table.
    ''' </summary>
    <DataMember()>
    Public Property ConsultationEventServiceTypeModels As New List(Of ConsultationEventServiceTypeModel)
    <DataMember>
    Public Property ConsultationEventSessionModels As New List(Of ConsultationEventSessionModel)

    ''' <summary>
    ''' Archive is set to False on construction so the Not NULL Archive column gets a value.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    ''' <summary>
    ''' Returns a description of the RecordCard
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ConsultationEventDsc
        End Get
    End Property

    ''' <summary>
    ''' Returns the table name associated with the record card type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' The name is fixed and never gains the "Master" suffix that GetCreateSQLite can add.
            Return "tblConsultationEvent"
        End Get
    End Property

    ''' <summary>
    ''' Returns the unique ID associated with the recordcard
    ''' </summary>
    ''' <value></value>
    ''' <returns>GUID</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ConsultationEvent
        End Get
    End Property

    ''' <summary>
    ''' The numeric values are what FilterType stores, so they must stay as they are. The
    ''' Description attributes give the display text, e.g. Group shows as "Group Membership".
    ''' </summary>
    Public Enum FilterTypeEnum
        <Description("Contact")> Contact = 1
        <Description("Pupil")> Pupil = 2
        <Description("Tuition")> Tuition = 3
        <Description("Group Membership")> Group = 4
        <Description("Auditions")> Audition = 5
        <Description("Exams")> Exams = 6
        <Description("Events")> Events = 7
        <Description("Study")> Study = 8
    End Enum

    ''' <summary>
    ''' Gets a list of SQL statements to Create all the tables and indexes
    ''' </summary>
    ''' <param name="UseMasterDatabase">If you are saving to the master database->True</param>
    ''' <returns>List(Of String)</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim strTableName As String = "tblConsultationEvent"
        ' With True the name becomes "tblConsultationEventMaster" for the table, its index and
        ' both sync statements.
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If
        Dim SQL As New List(Of String)
        Dim strCreate As New StringBuilder
        'Create the table
        strCreate.AppendLine("CREATE TABLE " & strTableName & "(")
            strCreate.AppendLine("  [ConsultationEvent] [text]  Not NULL Primary Key, ")
            strCreate.AppendLine("  [ConsultationEventDsc] [nvarchar]  Not NULL, ")
            strCreate.AppendLine("  [Virtual] [bit]  Not NULL, ")
            strCreate.AppendLine("  [FromDate] [datetime]  Not NULL, ")
            strCreate.AppendLine("  [ToDate] [datetime]  Not NULL, ")
            strCreate.AppendLine("  [AcademicYear] [text]  NULL, ")
            strCreate.AppendLine("  [ContactFrom] [datetime]  NULL, ")
            strCreate.AppendLine("  [ContactTo] [datetime]  NULL, ")
            strCreate.AppendLine("  [TimeSlotDuration] [int]  Not NULL, ")
            strCreate.AppendLine("  [GapDuration] [int]  Not NULL, ")
            strCreate.AppendLine("  [ConsultationOpen] [bit]  Not NULL, ")
            strCreate.AppendLine("  [FilterType] [tinyint]  Not NULL, ")
            strCreate.AppendLine("  [AutomaticTermination] [bit]  Not NULL, ")
            strCreate.AppendLine("  [NotificationFrequency] [tinyint]  Not NULL, ")
            strCreate.AppendLine("  [ServiceType] [nchar]  NULL, ")
            strCreate.AppendLine("  [Archive] [bit]  Not NULL, ")
            strCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            strCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            strCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQL.Add(strCreate.ToString)
        'Add indexs on foreign keys
        strCreate = New StringBuilder
    ' Only AcademicYear gets an index, named e.g. "tblConsultationEvent_AcademicYear".
    strCreate.AppendLine("CREATE INDEX " & strTableName & "_AcademicYear On " & strTableName & " (AcademicYear)")
    SQL.Add(strCreate.ToString)

        'Add sync code
        SQL.Add("delete from tblSyncTables where TableName='" & strTableName & "'")
        ' Deleting first keeps a single registration row when the statements are run more than
        ' once.
        SQL.Add("Insert into tblSyncTables values ('" & strTableName & "',1)")


        Return SQL
    End Function

    Public Function AddConsultationEventServiceType() As ConsultationEventServiceTypeModel
        Dim objModel As New ConsultationEventServiceTypeModel
        ' The child copies the event key at the time of the call, so call this after
        ' ConsultationEvent holds its final value. Later changes to the key do not reach children
        ' already added.
        objModel.ConsultationEvent = Me.ConsultationEvent
        Me.ConsultationEventServiceTypeModels.Add(objModel)
        Return objModel
    End Function

    Public Function AddConsultationEventSession() As ConsultationEventSessionModel
        Dim objModel As New ConsultationEventSessionModel
        ' The session is linked the same way: it is keyed to this event, appended, and returned
        ' unfilled.
        objModel.ConsultationEvent = Me.ConsultationEvent
        Me.ConsultationEventSessionModels.Add(objModel)
        Return objModel
    End Function

End Class
