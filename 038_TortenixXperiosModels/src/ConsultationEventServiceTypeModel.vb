' Describes one row of the consultation event service type table as a settable object, and
' supplies the SQLite script that creates that table. Each property keeps its value in a private
' backing field that has a default, and each has a column of the same name in the CREATE TABLE
' text built by GetCreateSQLite. Guid, Byte and String properties correspond to NOT NULL columns,
' and the Nullable(Of Guid) properties correspond to columns that accept NULL. The shared function
' needs no instance and returns the statements as a list, in the order they must run.
Imports Tortenix.Xperios.Core
Imports System.Text
Imports System.Runtime.Serialization

Public Class ConsultationEventServiceTypeModel
  Inherits ListBaseModel

#Region "table members"
  ''' <summary>
  ''' Initialised with Guid.NewGuid, so every new instance already carries its own value for the
  ''' primary key column and needs no assignment before it is stored; setting a loaded value
  ''' replaces it.
  ''' </summary>
  Private _ConsultationEventServiceType As System.Guid = System.Guid.NewGuid
  <DataMember()>
  Public Property ConsultationEventServiceType() As System.Guid
    Get
      Return Me._ConsultationEventServiceType
    End Get
    Set(value As System.Guid)
      Me._ConsultationEventServiceType = value
    End Set
  End Property

  ''' <summary>
  ''' Starts as Guid.Empty until assigned, because a Guid cannot be Nothing; this matches its NOT
  ''' NULL column, unlike the optional references further down.
  ''' </summary>
  Private _ConsultationEvent As System.Guid = System.Guid.Empty
  <DataMember()>
  Public Property ConsultationEvent() As System.Guid
    Get
      Return Me._ConsultationEvent
    End Get
    Set(value As System.Guid)
      Me._ConsultationEvent = value
    End Set
  End Property

  ''' <summary>
  ''' A Byte holds 0 to 255 and is stored in the tinyint column; it defaults to 0, so the NOT NULL
  ''' column always receives a number.
  ''' </summary>
  Private _ServiceTypeCategory As Byte = 0

  <DataMember()>
  Public Property ServiceTypeCategory() As Byte
    Get
      Return Me._ServiceTypeCategory
    End Get
    Set(value As Byte)
      Me._ServiceTypeCategory = value
    End Set
  End Property

  ''' <summary>
  ''' This property and the Nullable(Of Guid) properties after it start as Nothing and map to
  ''' columns declared NULL, so any combination of them may be left empty on a row.
  ''' </summary>
  Private _ServiceType As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property ServiceType() As System.Nullable(Of Guid)
    Get
      Return Me._ServiceType
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._ServiceType = value
    End Set
  End Property

  Private _VenueID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property VenueID() As System.Nullable(Of Guid)
    Get
      Return Me._VenueID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._VenueID = value
    End Set
  End Property

  Private _ActivityID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property ActivityID() As System.Nullable(Of Guid)
    Get
      Return Me._ActivityID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._ActivityID = value
    End Set
  End Property

  Private _TeacherID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property TeacherID() As System.Nullable(Of Guid)
    Get
      Return Me._TeacherID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._TeacherID = value
    End Set
  End Property

  Private _SchoolID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property SchoolID() As System.Nullable(Of Guid)
    Get
      Return Me._SchoolID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._SchoolID = value
    End Set
  End Property

  Private _CentreID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property CentreID() As System.Nullable(Of Guid)
    Get
      Return Me._CentreID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._CentreID = value
    End Set
  End Property

  Private _GroupID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property GroupID() As System.Nullable(Of Guid)
    Get
      Return Me._GroupID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._GroupID = value
    End Set
  End Property

  Private _EventID As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property EventID() As System.Nullable(Of Guid)
    Get
      Return Me._EventID
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._EventID = value
    End Set
  End Property

  Private _Audition As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property Audition() As System.Nullable(Of Guid)
    Get
      Return Me._Audition
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._Audition = value
    End Set
  End Property

  Private _ExamSession As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property ExamSession() As System.Nullable(Of Guid)
    Get
      Return Me._ExamSession
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._ExamSession = value
    End Set
  End Property

  Private _Study As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property Study() As System.Nullable(Of Guid)
    Get
      Return Me._Study
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._Study = value
    End Set
  End Property

  Private _ActivityPlan As System.Nullable(Of Guid) = Nothing
  <DataMember()>
  Public Property ActivityPlan() As System.Nullable(Of Guid)
    Get
      Return Me._ActivityPlan
    End Get
    Set(value As System.Nullable(Of Guid))
      Me._ActivityPlan = value
    End Set
  End Property

  ''' <summary>
  ''' Defaults to an empty string rather than Nothing because its nvarchar column is declared NOT
  ''' NULL.
  ''' </summary>
  Private _Description As String = ""
  <DataMember()>
  Public Property Description() As String
    Get
      Return Me._Description
    End Get
    Set(value As String)
      Me._Description = value
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Builds the statements without running them. When UseMasterDatabase is True the table name gets
  ''' the suffix Master, giving tblConsultationEventServiceTypeMaster, and that name flows into the
  ''' table, every index name and both sync statements. The list holds 14 strings: one CREATE TABLE,
  ''' 11 CREATE INDEX and two tblSyncTables statements.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim cTableName As String = "tblConsultationEventServiceType"
    If UseMasterDatabase Then
      cTableName &= "Master"
    End If
    Dim oList As New List(Of String)

    Dim sb As New StringBuilder
    ' Under SQLite's type-name rules the text columns get TEXT affinity, tinyint gets INTEGER
    ' affinity and nvarchar gets TEXT affinity. The last three columns have no property declared
    ' in this class.
    sb.AppendLine("CREATE TABLE " & cTableName & "(")
    sb.AppendLine("  [ConsultationEventServiceType] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ConsultationEvent] [text]  Not NULL, ")
    sb.AppendLine("  [ServiceTypeCategory] [tinyint]  Not NULL, ")
    sb.AppendLine("  [ServiceType] [text]  NULL, ")
    sb.AppendLine("  [VenueID] [text]  NULL, ")
    sb.AppendLine("  [ActivityID] [text]  NULL, ")
    sb.AppendLine("  [TeacherID] [text]  NULL, ")
    sb.AppendLine("  [SchoolID] [text]  NULL, ")
    sb.AppendLine("  [CentreID] [text]  NULL, ")
    sb.AppendLine("  [GroupID] [text]  NULL, ")
    sb.AppendLine("  [EventID] [text]  NULL, ")
    sb.AppendLine("  [Audition] [text]  NULL, ")
    sb.AppendLine("  [ExamSession] [text]  NULL, ")
    sb.AppendLine("  [Study] [text]  NULL, ")
    sb.AppendLine("  [ActivityPlan] [text]  NULL, ")
    sb.AppendLine("  [Description] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    ' Each statement goes into the list as its own string. The table statement comes first because
    ' every index below refers to the table.
    oList.Add(sb.ToString)
    sb = New StringBuilder
    ' Each index name is the table name plus an underscore and the column name, for example
    ' tblConsultationEventServiceTypeMaster_ActivityPlan, so the Master and plain tables can sit
    ' in one database without name clashes. VenueID, ActivityID and Description get no index.
    sb.AppendLine("CREATE INDEX " & cTableName & "_ActivityPlan On " & cTableName & " (ActivityPlan)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_Audition On " & cTableName & " (Audition)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_CentreID On " & cTableName & " (CentreID)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_ConsultationEvent On " & cTableName & " (ConsultationEvent)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_EventID On " & cTableName & " (EventID)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_ExamSession On " & cTableName & " (ExamSession)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_GroupID On " & cTableName & " (GroupID)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_SchoolID On " & cTableName & " (SchoolID)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_ServiceType On " & cTableName & " (ServiceType)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_Study On " & cTableName & " (Study)")
    oList.Add(sb.ToString)
    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & cTableName & "_TeacherID On " & cTableName & " (TeacherID)")
    oList.Add(sb.ToString)
    ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even if
    ' the script is run over a database that already has one. The insert lists no columns, so it
    ' supplies a value for every column of tblSyncTables in order.
    oList.Add("delete from tblSyncTables where TableName='" & cTableName & "'")
    oList.Add("Insert into tblSyncTables values ('" & cTableName & "',1)")
    Return oList
  End Function

End Class
