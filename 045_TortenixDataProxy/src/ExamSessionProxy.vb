' Keeps a local SQLite copy of exam-session records and forwards exam-session queries to a remote
' service through the base proxy. ValidateLocalTable makes sure the local table exists at schema
' version 28, rebuilding it and its indexes otherwise, and records that version in tblSyncTables.
' LookupSQL builds the query whose rows ReadLookup turns into LKExamSessionModel objects, so
' validation should run before reading. The UseMasterDatabase flag picks a table name with a
' "Master" suffix. The async methods build a query string and pass it, along with UseMaster, to
' the base class's GetListAsync or GetAsync.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Partial Public Class ExamSessionProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' VB runs the base parameterless constructor implicitly before the key is stored.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already matched, and False when it was just created
    ''' or rebuilt, which leaves it empty. On any failed step it returns Success False with that
    ''' step's ErrorContext and does not mark the name validated, so the next call checks again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

        Dim RVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Becomes "tblExamSession", or "tblExamSessionMaster" when UseMasterDatabase is True, and
        ' the same name is used for the indexes and the tblSyncTables row.
        Dim LocalTableName As String = "tblExamSession"
        If UseMasterDatabase = True Then LocalTableName &= "Master"
        ' The check runs once per table name for the lifetime of
        ' LocalDatabase.ValidatedObjectList, and later calls go straight to returning True.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
            ' The literal 28 in the insert and update below must be changed together with this
            ' constant, or every call would rebuild the table again.
            Const ExpectedVersionNo As Integer = 28
            Dim VerRVal As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
            If VerRVal.Success = False Then
                ' Carries the version lookup's failure over into a Boolean reply, with ReplyObject
                ' False.
                RVal = VerRVal.asServerObjectReplyContext(False)
                Return RVal
            End If
            Dim TableRVal As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
            If TableRVal.Success = False Then Return TableRVal
            ' A rebuild happens when the stored version differs or the table is missing. For
            ' example, stored 27 with the table present drops and recreates it, while -1 with no
            ' table only creates it.
            If VerRVal.ReplyObject <> ExpectedVersionNo OrElse TableRVal.ReplyObject = False Then
                If TableRVal.ReplyObject = True Then
                    ' Dropping the table deletes every local row, so after a schema change the
                    ' data has to be loaded again.
                    Dim DropRVal As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                    If DropRVal.Success = False Then
                        RVal.Success = False
                        RVal.ErrorContext = DropRVal.ErrorContext
                        Return RVal
                    End If
                End If
                ' The column names here must stay in step with ReadLookup, which reads the Not
                ' NULL columns without any null check.
                Dim SQL As New System.Text.StringBuilder
                SQL.AppendLine("CREATE TABLE " & LocalTableName & "(")
                ' Guid values are stored as text and turned back into Guids by Guid.Parse in
                ' ReadLookup.
                SQL.AppendLine("  [ExamSession] [text]  Not NULL Primary Key, ")
                SQL.AppendLine("  [ExamSessionDsc] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [ExamSessionCode] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [ServiceType] [text]  Not NULL, ")
                SQL.AppendLine("  [StartDate] [datetime]  Not NULL, ")
                SQL.AppendLine("  [EndDate] [datetime]  Not NULL, ")
                SQL.AppendLine("  [FullDsc] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [Audience] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [ActivitySection] [text]  NULL, ")
                SQL.AppendLine("  [ActivityLevel] [text]  NULL, ")
                SQL.AppendLine("  [MinimumRequirements] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [Cost] [money]  Not NULL, ")
                SQL.AppendLine("  [LedgerCode] [text]  Not NULL, ")
                SQL.AppendLine("  [ExamSessionStatus] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [ExamBoard] [text]  Not NULL, ")
                SQL.AppendLine("  [VATCode] [text]  Not NULL, ")
                SQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
                SQL.AppendLine("  [OpenDate] [datetime]  Not NULL, ")
                SQL.AppendLine("  [CloseDate] [datetime]  Not NULL, ")
                SQL.AppendLine("  [RequestSubject] [bit]  Not NULL, ")
                SQL.AppendLine("  [RequestGrade] [bit]  Not NULL, ")
                SQL.AppendLine("  [RequestTimeSlot] [bit]  Not NULL, ")
                SQL.AppendLine("  [RequestUnavailableDates] [bit]  Not NULL, ")
                SQL.AppendLine("  [RequestTeacherPermission] [bit]  Not NULL, ")
                SQL.AppendLine("  [RequestPrerequisite] [bit]  Not NULL, ")
                SQL.AppendLine("  [PrerequisiteQuestion] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [RequestPrerequisiteDate] [bit]  Not NULL, ")
                SQL.AppendLine("  [ImageExists] [bit]  Not NULL, ")
                SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' ReadLookup does not read RecordDeleted, ModifiedDateTime or LastSyncDateTime.
                SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateRVal As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                ' Each index is created in its own statement, and the method stops at the first
                ' failure. The version row is then left unchanged, so the next call sees a
                ' mismatch and drops and recreates the whole table.
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_ExamSession On " & LocalTableName & " (ExamSession)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_LedgerCode On " & LocalTableName & " (LedgerCode)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_ExamBoard On " & LocalTableName & " (ExamBoard)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_VATCode On " & LocalTableName & " (VATCode)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_AdditionalInformationForm On " & LocalTableName & " (AdditionalInformationForm)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_ActivitySection On " & LocalTableName & " (ActivitySection)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_ActivityLevel On " & LocalTableName & " (ActivityLevel)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_ServiceType On " & LocalTableName & " (ServiceType)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("CREATE INDEX " & LocalTableName & "_ExamSessionCode On " & LocalTableName & " (ExamSessionCode)")
                CreateRVal = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If CreateRVal.Success = False Then
                    RVal.Success = False
                    RVal.ErrorContext = CreateRVal.ErrorContext
                    Return RVal
                End If
                ' A version of -1 is treated as meaning tblSyncTables has no row for this table,
                ' so a row is inserted. Any other value updates the existing row to 28.
                If VerRVal.ReplyObject = -1 Then
                    CreateRVal = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',28)")
                    If CreateRVal.Success = False Then
                        RVal.Success = False
                        RVal.ErrorContext = CreateRVal.ErrorContext
                        Return RVal
                    End If
                Else
                    CreateRVal = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=28 where TableName = '" & LocalTableName & "'")
                    If CreateRVal.Success = False Then
                        RVal.Success = False
                        RVal.ErrorContext = CreateRVal.ErrorContext
                        Return RVal
                    End If
                End If
                ' Signals to the caller that the table was rebuilt and holds no data.
                RVal.ReplyObject = False
            End If
            LocalDatabase.ValidatedObjectList.Add(LocalTableName)
        End If
        Return RVal
    End Function

    ''' <summary>
    ''' Expects a reader positioned on a row from the LookupSQL query. Guid.Parse throws if a text
    ''' key is malformed. The other non-nullable columns are assigned straight from the reader's
    ''' Object values by late-bound conversion, so a DBNull in any of them would fail.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKExamSessionModel
        Dim RVal As New LKExamSessionModel
        RVal.ExamSession = Guid.Parse(sdr("ExamSession"))
        RVal.ExamSessionDsc = sdr("ExamSessionDsc")
        RVal.ExamSessionCode = sdr("ExamSessionCode")
        RVal.ServiceType = Guid.Parse(sdr("ServiceType"))
        RVal.StartDate = sdr("StartDate")
        RVal.EndDate = sdr("EndDate")
        RVal.FullDsc = sdr("FullDsc")
        RVal.Audience = sdr("Audience")
        ' The three nullable Guid columns go through ProxyHelper.ReadSQLiteNullable so that NULL
        ' can become an empty Guid?.
        RVal.ActivitySection = CType(ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivitySection"), "Guid"), Guid?)
        RVal.ActivityLevel = CType(ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityLevel"), "Guid"), Guid?)
        RVal.MinimumRequirements = sdr("MinimumRequirements")
        RVal.Instructions = sdr("Instructions")
        RVal.Cost = sdr("Cost")
        RVal.LedgerCode = Guid.Parse(sdr("LedgerCode"))
        RVal.ExamSessionStatus = sdr("ExamSessionStatus")
        RVal.ExamBoard = Guid.Parse(sdr("ExamBoard"))
        RVal.VATCode = Guid.Parse(sdr("VATCode"))
        RVal.AdditionalInformationForm = CType(ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid"), Guid?)
        RVal.OpenDate = sdr("OpenDate")
        RVal.CloseDate = sdr("CloseDate")
        RVal.RequestSubject = sdr("RequestSubject")
        RVal.RequestGrade = sdr("RequestGrade")
        RVal.RequestTimeSlot = sdr("RequestTimeSlot")
        RVal.RequestUnavailableDates = sdr("RequestUnavailableDates")
        RVal.RequestTeacherPermission = sdr("RequestTeacherPermission")
        RVal.RequestPrerequisite = sdr("RequestPrerequisite")
        RVal.PrerequisiteQuestion = sdr("PrerequisiteQuestion")
        RVal.RequestPrerequisiteDate = sdr("RequestPrerequisiteDate")
        RVal.ImageExists = sdr("ImageExists")
        RVal.Archive = sdr("Archive")
        Return RVal
    End Function

    ''' <summary>
    ''' Returns "Select * from tblExamSession", or the Master table's name. There is no filter, so
    ''' rows with RecordDeleted set are returned as well.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim RVal As String = "tblExamSession"
        If UseMasterDatabase = True Then RVal &= "Master"
        RVal = "Select * from " & RVal & ""
        Return RVal
    End Function


    Public Async Function SelectOnLineAvailabilityAsync(Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSession_SelectOnLineAvailabilityModel))
        ' Sends no parameters, because String.Format with no arguments yields an empty string.
        Dim APIKey As String = String.Format("")
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetListAsync(Of ExamSession_SelectOnLineAvailabilityModel)("ExamSession/SelectOnLineAvailabilityAsync", APIKey, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetExamSessionListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        ' This local APIKey is a query string, separate from the instance's APIKey property.
        ' Booleans format as "True" or "False", so the call gives for example
        ' "IncludeArchive=False&Offset=0&Take=50".
        Dim APIKey As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionListAsync", APIKey, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Calls GetAsync on the plain "ExamSession" route and expects a single model. The Guid is
    ''' formatted in its default hyphenated form.
    ''' </summary>
    Public Async Function GetExamSessionAsync(ByVal ExamSession As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamSessionModel))
        Dim APIKey As String = String.Format("ExamSession={0}", ExamSession)
        Return Await GetAsync(Of ExamSessionModel)("ExamSession", APIKey, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends the same parameter as GetExamSessionAsync, but to a named action through GetListAsync,
    ''' so the reply is a list rather than a single model.
    ''' </summary>
    Public Async Function GetExamSessionByExamSessionAsync(ByVal ExamSession As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim APIKey As String = String.Format("ExamSession={0}", ExamSession)
        Return Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByExamSessionAsync", APIKey, UseMaster).ConfigureAwait(False)
    End Function


End Class
