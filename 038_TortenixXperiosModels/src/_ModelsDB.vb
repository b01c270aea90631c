' Defines serializable data models for subjects, subsidies, task items, task results and teacher
' activities. Each model pairs its DataMember properties with a shared GetCreateSQLite function
' that returns the SQLite statements for its table. Every GetCreateSQLite works the same way: it
' picks the table name, adding "Master" when asked, then builds a CREATE TABLE statement, CREATE
' INDEX statements, and finally a delete and an insert on tblSyncTables. The list is meant to run
' in order, because the indexes need the table and the delete keeps the insert from adding a
' second row for the same name. SubjectModel and TaskResultModel also report their key,
' description and base table name through overridden read-only properties.
Imports Tortenix.Xperios.Core
Imports System.Text.Json.Serialization
Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' Subject record that owns a list of SubjectLanguageModel children keyed by this subject's Guid.
''' </summary>
Public Class SubjectModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ''' <summary>
    ''' Defaults to a fresh Guid, so a model built in code already has a distinct primary key before
    ''' it is saved.
    ''' </summary>
    <DataMember>
    Public Property Subject As Guid = Guid.NewGuid
    <DataMember>
    Public Property SubjectDsc As String = ""
    <DataMember>
    Public Property ResourceGroup As Guid? = Nothing
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so AddSubjectLanguage and callers can add to it
    ''' without a null check.
    ''' </summary>
    <DataMember>
    Public Property SubjectLanguageModels As New List(Of SubjectLanguageModel)

#End Region

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.SubjectDsc
        End Get
    End Property

    ''' <summary>
    ''' Returns the plain table name and never adds the "Master" suffix that GetCreateSQLite can
    ''' append.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSubject"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.Subject
        End Get
    End Property

    Public Sub New()
        ' Archive is not declared in this class, so the constructor sets the inherited value to
        ' False and a new subject starts unarchived.
        Archive = False
    End Sub

    ''' <summary>
    ''' Builds the table in the main or master database. For example, True gives "tblSubjectMaster"
    ''' with the index "tblSubjectMaster_ResourceGroup", while False gives "tblSubject" and
    ''' "tblSubject_ResourceGroup".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblSubject"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim ReturnList As New List(Of String)
        Dim sb As New Text.StringBuilder

        ' SQLite accepts these bracketed type names and assigns column affinity from them. Guid
        ' values are stored in [text] columns, and Guid? properties map to the NULL columns.
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [Subject] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [SubjectDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ResourceGroup] [text]  NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        ' The index name is built from the table name, so the main and master tables get
        ' differently named indexes.
        sb.AppendLine("CREATE INDEX " & TableName & "_ResourceGroup On " & TableName & " (ResourceGroup)")
        ReturnList.Add(sb.ToString)
        ' Removing any existing row for this name first means the insert below leaves exactly one
        ' tblSyncTables row per table, even if the statements run again.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The insert has no column list, so it depends on tblSyncTables taking the table name
        ' first and the flag second.
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function


    ''' <summary>
    ''' Creates a child whose Subject equals this subject's current key, appends it to
    ''' SubjectLanguageModels, and returns it for the caller to fill in. A child added before
    ''' Subject is changed keeps the old key.
    ''' </summary>
    Public Function AddSubjectLanguage() As SubjectLanguageModel
        Dim NewLanguage As New SubjectLanguageModel
        NewLanguage.Subject = Me.Subject
        Me.SubjectLanguageModels.Add(NewLanguage)
        Return NewLanguage
    End Function

End Class

Public Class SubsidyModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property Subsidy As Guid = Guid.NewGuid
    <DataMember>
    Public Property SubsidyDsc As String = ""
    <DataMember>
    Public Property SubsidyFullDsc As String = ""
    <DataMember>
    Public Property SchoolID As Guid = Guid.Empty
    ''' <summary>
    ''' Holds one of the SubsidyTypeEnum letters and defaults to "P", which is stored as nvarchar.
    ''' </summary>
    <DataMember>
    Public Property SubsidyType As String = SubsidyTypeEnum.PercentageSubsidy
    ''' <summary>
    ''' Single maps to the [real] column, and it defaults to 0.
    ''' </summary>
    <DataMember>
    Public Property SubsidyValue As Single = 0
    <DataMember>
    Public Property SubsidyCoversOutOfSchoolActivity As Boolean = False
    <DataMember>
    Public Property SubsidyCoversTuition As Boolean = False
    <DataMember>
    Public Property SubsidyCoversHire As Boolean = False
    ''' <summary>
    ''' Byte limits FromSchoolYear and ToSchoolYear to 0 through 255, which matches the [tinyint]
    ''' columns. Both default to 0.
    ''' </summary>
    <DataMember>
    Public Property FromSchoolYear As Byte = 0
    <DataMember>
    Public Property ToSchoolYear As Byte = 0
    <DataMember>
    Public Property LimitToOne As Boolean = False
    <DataMember>
    Public Property OfferApplicants As Boolean = False
    ''' <summary>
    ''' Unlike SubjectModel, this class declares Archive itself, and it maps to the Archive column
    ''' below.
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean = False
#End Region

    ''' <summary>
    ''' String constants rather than an Enum, so SubsidyType stores the single letter directly in
    ''' its text column.
    ''' </summary>
    Public Class SubsidyTypeEnum
        Public Const PercentageSubsidy As String = "P"
        Public Const ValueSubsidy As String = "V"
    End Class

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Same steps as the other models, with one index on SchoolID. False yields "tblSubsidy" and
    ''' "tblSubsidy_SchoolID".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblSubsidy"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim ReturnList As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [Subsidy] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [SubsidyDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [SubsidyFullDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [SchoolID] [text]  Not NULL, ")
        sb.AppendLine("  [SubsidyType] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [SubsidyValue] [real]  Not NULL, ")
        sb.AppendLine("  [SubsidyCoversOutOfSchoolActivity] [bit]  Not NULL, ")
        sb.AppendLine("  [SubsidyCoversTuition] [bit]  Not NULL, ")
        sb.AppendLine("  [SubsidyCoversHire] [bit]  Not NULL, ")
        sb.AppendLine("  [FromSchoolYear] [tinyint]  Not NULL, ")
        sb.AppendLine("  [ToSchoolYear] [tinyint]  Not NULL, ")
        sb.AppendLine("  [LimitToOne] [bit]  Not NULL, ")
        sb.AppendLine("  [OfferApplicants] [bit]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_SchoolID On " & TableName & " (SchoolID)")
        ReturnList.Add(sb.ToString)
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function



End Class

Public Class TaskItemModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property TaskItem As Guid = Guid.NewGuid
    <DataMember>
    Public Property RaisedByContactID As Guid = Guid.Empty
    ''' <summary>
    ''' Date.Now is read when each instance is built, so the default is the local time of
    ''' construction.
    ''' </summary>
    <DataMember>
    Public Property RaisedDate As Date = Date.Now
    ''' <summary>
    ''' The nullable contact links map to the NULL columns, while RaisedByContactID is required and
    ''' defaults to Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property RelatesToContactID As Guid? = Nothing
    <DataMember>
    Public Property CompletedByContactID As Guid? = Nothing
    <DataMember>
    Public Property CompletedDate As Date? = Nothing
    <DataMember>
    Public Property AssignedToContactID As Guid? = Nothing
    ''' <summary>
    ''' Holds the integer value of TaskTypeEnum (0 or 1) but is typed as Integer, so any integer
    ''' passes into the [int] column.
    ''' </summary>
    <DataMember>
    Public Property TaskType As Integer = 0
    <DataMember>
    Public Property TaskDsc As String = ""
    <DataMember>
    Public Property Notes As String = ""

#End Region

    ''' <summary>
    ''' The Description attributes from System.ComponentModel carry display text for each task type.
    ''' </summary>
    Public Enum TaskTypeEnum
        <Description("Generic")> Generic = 0
        <Description("SLAAmendment")> SLAAmendment = 1
    End Enum

    Public Sub New()

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblTaskItem"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim ReturnList As New List(Of String)
        Dim sb As New Text.StringBuilder

        ' This table has no Archive column, unlike the subject, subsidy and task result tables.
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TaskItem] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [RaisedByContactID] [text]  Not NULL, ")
        sb.AppendLine("  [RaisedDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [RelatesToContactID] [text]  NULL, ")
        sb.AppendLine("  [CompletedByContactID] [text]  NULL, ")
        sb.AppendLine("  [CompletedDate] [datetime]  NULL, ")
        sb.AppendLine("  [AssignedToContactID] [text]  NULL, ")
        sb.AppendLine("  [TaskType] [int]  Not NULL, ")
        sb.AppendLine("  [TaskDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        ' Each of the four contact columns gets its own index. They are added in sequence before
        ' the tblSyncTables statements.
        sb.AppendLine("CREATE INDEX " & TableName & "_RaisedByContactID On " & TableName & " (RaisedByContactID)")
        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_RelatesToContactID On " & TableName & " (RelatesToContactID)")
        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_CompletedByContactID On " & TableName & " (CompletedByContactID)")
        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_AssignedToContactID On " & TableName & " (AssignedToContactID)")
        ReturnList.Add(sb.ToString)
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function


End Class

Public Class TaskResultModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember>
    Public Property TaskResult As Guid = Guid.NewGuid
    <DataMember>
    Public Property TaskResultDsc As String = ""
    <DataMember>
    Public Property TaskResultFullDsc As String = ""
    <DataMember>
    Public Property MarkAsDelivered As Boolean = False
    <DataMember>
    Public Property PayTeacher As Boolean = False
    <DataMember>
    Public Property ChargeCustomer As Boolean = False
    <DataMember>
    Public Property MakeupRequired As Boolean = False
    <DataMember>
    Public Property ColourHex As String = ""
    <DataMember>
    Public Property AvailableOnline As Boolean = False
    ''' <summary>
    ''' Optional link that maps to a NULL text column and is indexed in GetCreateSQLite.
    ''' </summary>
    <DataMember>
    Public Property RegisterKey As Guid? = Nothing

#End Region

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.TaskResultDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTaskResult"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.TaskResult
        End Get
    End Property

    Public Sub New()
        ' Sets the Archive value that this class does not declare to False, as SubjectModel does.
        Archive = False
    End Sub

    ''' <summary>
    ''' Builds the task result table and one index on RegisterKey. True yields "tblTaskResultMaster"
    ''' and "tblTaskResultMaster_RegisterKey".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblTaskResult"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim ReturnList As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TaskResult] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TaskResultDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [TaskResultFullDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [MarkAsDelivered] [bit]  Not NULL, ")
        sb.AppendLine("  [PayTeacher] [bit]  Not NULL, ")
        sb.AppendLine("  [ChargeCustomer] [bit]  Not NULL, ")
        sb.AppendLine("  [MakeupRequired] [bit]  Not NULL, ")
        sb.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [AvailableOnline] [bit]  Not NULL, ")
        sb.AppendLine("  [RegisterKey] [text]  NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_RegisterKey On " & TableName & " (RegisterKey)")
        ReturnList.Add(sb.ToString)
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function
End Class

Public Class TeacherActivityModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember>
    Public Property TeacherActivity As Guid = Guid.NewGuid
    <DataMember>
    Public Property TeacherID As Guid = Guid.Empty
    <DataMember>
    Public Property Activity As Guid = Guid.Empty
    ''' <summary>
    ''' Optional Guid that maps to the NULL ToAssessment column. TeacherID and Activity are required
    ''' and default to Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property ToAssessment As Guid? = Nothing
#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates the table, then indexes on Activity, ToAssessment and TeacherID, then the
    ''' tblSyncTables pair. False yields "tblTeacherActivity".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblTeacherActivity"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim ReturnList As New List(Of String)
        Dim sb As New Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherActivity] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherID] [text]  Not NULL, ")
        sb.AppendLine("  [Activity] [text]  Not NULL, ")
        sb.AppendLine("  [ToAssessment] [text]  NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_Activity On " & TableName & " (Activity)")
        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ToAssessment On " & TableName & " (ToAssessment)")
        ReturnList.Add(sb.ToString)

        sb = New Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        ReturnList.Add(sb.ToString)

        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function

End Class
