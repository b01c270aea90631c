' Holds the local SQLite and web-service calls for consultation event service type records. The
' constructors set flags inherited from TortenixBaseProxy. UseMasterDatabase picks the local table
' name, and ValidateLocalTable and LookupSQL both use the same suffix rule, so lookups read the
' table that validation built. ValidateLocalTable creates or rebuilds that table from the model's
' create script, and ReadLookup turns each row returned by LookupSQL into a lookup model. Each web
' method sends one name=value filter to a server route through the inherited GetModelListAsync and
' returns that reply unchanged.
Imports System.Net.Http.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
  Inherits TortenixBaseProxy

#Region "Constructor(s)"
  ''' <summary>
  ''' Leaves every control flag and the API key at whatever the base constructor sets.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only overload,
  ''' so picking an overload can change which service is used.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    ' set the control variables
    Me.UseMasterDatabase = UseMaster
    ' set the API Key 
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Sets no API key, so the base value stays in place.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    ' set the control variables
    Me.UseMasterDatabase = UseMaster
  End Sub

#End Region

#Region "Local database methods"
  ''' <summary>
  ''' Returns True when the table already matched CurrentVersionNo, and False when it was rebuilt
  ''' during this call. Success is False if the version read, the existence check, the drop or a create
  ''' statement fails.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    ' ReplyObject starts as True and is only changed to False after a rebuild, so callers can tell
    ' "already current" apart from "just recreated".
    Dim rVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName As String = "tblConsultationEventServiceType"
    ' With UseMasterDatabase set, the name becomes tblConsultationEventServiceTypeMaster.
    ' LookupSQL applies the same rule.
    If UseMasterDatabase Then TableName &= "Master"

    Using db As New DatabaseConnection
      ' A stored version of anything other than 1 forces a rebuild. For example, a stored 0
      ' compared with 1 leads to a drop and a recreate.
      Dim CurrentVersionNo As Integer = 1
      ' Fetch the current object version no
      Dim dbVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
      If Not dbVersion.Success Then
        ' Turns the Integer failure reply into a Boolean one with value False and keeps its error
        ' details.
        rVal = dbVersion.AsServerObjectReplyContext(Of Boolean)(False)
        Return rVal
      End If

      ' Check the table is present
      Dim tabelExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, db.Connection)
      ' The existence reply is already Boolean, so a failure is passed back as it stands.
      If Not tabelExists.Success Then Return tabelExists

      ' if the table does not exist or the version numbers differ then rebuild the table
      If dbVersion.ReplyObject <> CurrentVersionNo OrElse Not tabelExists.ReplyObject Then
        ' if the table exists - drop it
        If tabelExists.ReplyObject Then
          ' The drop runs only when the table exists, and it discards every local row in the old
          ' table.
          Dim dropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", db.Connection)
          If Not dropResult.Success Then
            rVal.Success = False
            rVal.ErrorContext = dropResult.ErrorContext
            Return rVal
          End If
        End If
        ' Run the create script
        Dim SQL As List(Of String) = ConsultationEventServiceTypeModel.GetCreateSQLite(UseMasterDatabase)
        For Each v As String In SQL
          Dim createResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(v, db.Connection)
          If Not createResult.Success Then
            rVal.Success = False
            rVal.ErrorContext = createResult.ErrorContext
            Return rVal
          End If
        Next
        ' False tells the caller the table was just created and so holds no rows.
        rVal.ReplyObject = False
      End If
    End Using
    Return rVal
  End Function
  ''' <summary>
  ''' Reads columns by name, so column order does not matter. A ConsultationEventServiceType or
  ''' ConsultationEvent value that is not a valid Guid makes Guid.Parse throw. The other Guid
  ''' columns go through ReadSQLiteNullable, and ServiceTypeCategory and Description are assigned
  ''' straight from the reader value.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKConsultationEventServiceTypeModel
    Return New LKConsultationEventServiceTypeModel With {
      .ConsultationEventServiceType = Guid.Parse(sdr("ConsultationEventServiceType")),
      .ConsultationEvent = Guid.Parse(sdr("ConsultationEvent")),
      .ServiceTypeCategory = sdr("ServiceTypeCategory"),
      .ServiceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ServiceType"), "Guid"),
      .VenueID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VenueID"), "Guid"),
      .ActivityID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityID"), "Guid"),
      .TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid"),
      .SchoolID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolID"), "Guid"),
      .CentreID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("CentreID"), "Guid"),
      .GroupID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("GroupID"), "Guid"),
      .EventID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EventID"), "Guid"),
      .Audition = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Audition"), "Guid"),
      .ExamSession = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamSession"), "Guid"),
      .Study = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Study"), "Guid"),
      .ActivityPlan = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid"),
      .Description = sdr("Description")
    }
  End Function
  Public Function LookupSQL() As String
    Dim TableName As String = "tblConsultationEventServiceType"
    If UseMasterDatabase Then TableName &= "Master"
    ' Selects every column so that ReadLookup can find each name it reads.
    Return $"Select * from {TableName}"
  End Function
#End Region

#Region "Web Methods"

  ''' <summary>
  ''' The route is controller/action on the server. ConfigureAwait(False) lets the code after the
  ''' await run without returning to the caller's context.
  ''' </summary>
  Public Async Function GetConsultationEventServiceTypeModelListByExamSessionAsync(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    ' Every web method builds a single name=value pair. The Guid uses its default hyphenated
    ' 36-character form.
    Dim Params As String = $"ExamSession={ExamSession}"
    Dim rVal As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByExamSession",
                                                 Params).ConfigureAwait(False)
    Return rVal
  End Function
  ''' <summary>
  ''' Same pattern as the other web methods, with GroupID as the only filter.
  ''' </summary>
  Public Async Function GetConsultationEventServiceTypeModelListByGroupIDAsync(GroupID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim Params As String = $"GroupID={GroupID}"
    Dim rVal As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByGroupID",
                                                 Params).ConfigureAwait(False)
    Return rVal
  End Function
  ''' <summary>
  ''' Filters on SchoolID alone and returns the server reply as is.
  ''' </summary>
  Public Async Function GetConsultationEventServiceTypeModelListBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim Params As String = $"SchoolID={SchoolID}"
    Dim rVal As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListBySchoolID",
                                                 Params).ConfigureAwait(False)
    Return rVal
  End Function
  ''' <summary>
  ''' Filters on ServiceType alone and returns the server reply as is.
  ''' </summary>
  Public Async Function GetConsultationEventServiceTypeModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim Params As String = $"ServiceType={ServiceType}"
    Dim rVal As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByServiceType",
                                                 Params).ConfigureAwait(False)
    Return rVal
  End Function
  ''' <summary>
  ''' The Byte is written as decimal digits, so a category of 3 becomes "ServiceTypeCategory=3".
  ''' </summary>
  Public Async Function GetConsultationEventServiceTypeModelListByServiceTypeCategoryAsync(ServiceTypeCategory As Byte) As Task(Of ServerModelListReplyContext(Of ConsultationEventServiceTypeModel))
    Dim Params As String = $"ServiceTypeCategory={ServiceTypeCategory}"
    Dim rVal As ServerModelListReplyContext(Of ConsultationEventServiceTypeModel) = Await GetModelListAsync(Of ConsultationEventServiceTypeModel)("ConsultationEventServiceType/GetConsultationEventServiceTypeModelListByServiceTypeCategory",
                                                 Params).ConfigureAwait(False)
    Return rVal
  End Function
#End Region

End Class
