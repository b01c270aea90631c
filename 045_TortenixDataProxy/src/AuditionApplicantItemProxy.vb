' Keeps a local SQLite table of audition applicant item rows in step with a remote service and
' reads lookup models back from it. ValidateLocalTable must run before any local read or write: it
' compares the table's version recorded in tblSyncTables with the version this code expects,
' rebuilds the table and its indexes when they differ or the table is missing, and then records
' the table name in LocalDatabase.ValidatedObjectList so later calls skip the check. The Get and
' Update methods pass a route plus a query string or models to the base class's GetAsync,
' GetListAsync, UpdateAsync and UpdateListAsync. The sync methods insert, update, hard-delete or
' soft-delete local rows keyed by the text that Guid.ToString produces. The lookup methods append
' WHERE clauses to LookupSQL, leave out rows flagged RecordDeleted, and map each row through
' ReadLookup, returning failures in Success and ErrorContext rather than throwing.
Imports System.Text
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
''' <summary>
''' Proxy for one record type with two storage paths: remote calls through the inherited base
''' methods, and a local table named tblAuditionApplicantItem, or tblAuditionApplicantItemMaster
''' when the UseMaster flags are set. Every local method rebuilds the table name from the same
''' literal and suffix, so renaming the table means changing each of them together.
''' </summary>
Public Class AuditionApplicantItemProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves APIKey at whatever the base constructor sets.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Visual Basic inserts an implicit call to the parameterless base constructor before APIKey is
  ''' assigned, so both constructors share the same base setup.
  ''' </summary>
  Public Sub New(APIKey As String)
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Makes sure the local table exists with the current schema. ReplyObject stays True when the
  ''' table was already current or was validated earlier, and becomes False when the table was just
  ''' created or rebuilt. When any step fails, Success is False and ErrorContext holds the failing
  ''' step's error.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    ' Starts at True so the path that finds nothing to rebuild needs no further assignment.
    Dim rvValue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' The same name is derived in every local method, and the "Master" suffix selects a separate
    ' physical table, so master and non-master data never mix.
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"
    ' A name is added to the list only after the whole check succeeds. After a failure the name
    ' stays unlisted, so the next call repeats the version check, the existence check and any
    ' rebuild.
    If Not LocalDatabase.ValidatedObjectList.Contains(tableName) Then
      ' The schema version this code creates. When the value stored in tblSyncTables differs, the
      ' table is dropped and rebuilt, which discards every local row of this type.
      Dim expectedObjectVersion As Integer = 1
      ' The builder will increment the next line Do not amend whitespace
      Dim rvVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName)
      ' Turns the failed integer reply into a Boolean reply with ReplyObject False, keeping the
      ' error details.
      If Not rvVersion.Success Then Return rvVersion.asServerObjectReplyContext(False)

      ' Needed as well as the version because a version row can exist while the table is missing,
      ' and the reverse.
      Dim rvExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName)
      If Not rvExists.Success Then Return rvExists

      ' Example: stored version 1 with the table present skips the rebuild. Stored -1 with no
      ' table creates the table and inserts a version row. Stored 0 with the table present drops
      ' the table, recreates it and updates the version row to 1.
      If (rvVersion.ReplyObject <> expectedObjectVersion) OrElse (Not rvExists.ReplyObject) Then
        If rvExists.ReplyObject Then
          ' Drops only when the table exists, because CREATE TABLE below would fail on an existing
          ' table and DROP would fail on a missing one.
          Dim rvDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName)
          If Not rvDrop.Success Then
            rvValue.Success = False
            rvValue.ErrorContext = rvDrop.ErrorContext
            Return rvValue
          End If
        End If

        ' The key column holds Guid text written by the sync methods with Guid.ToString, and every
        ' WHERE clause in this file compares against that same text. RecordDeleted marks soft
        ' deletes, and ModifiedDateTime and LastSyncDateTime carry the sync timestamps.
        Dim sqlStatement As New StringBuilder
        sqlStatement.AppendLine("CREATE TABLE " & tableName & "(")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [AuditionApplicantItem] [text]  Not NULL Primary Key, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [AuditionApplicant] [text]  Not NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [AuditionItem] [text]  Not NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [Genre] [text]  NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [Subject] [text]  NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [ExamBoard] [text]  NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [ExamBoardGrade] [text]  NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [ExamBoardGradeCurrentEstimate] [text]  NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [ExamYear] [int]  Not NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [LearningDuration] [text]  NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [CurrentlyLearningAt] [nvarchar]  Not NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [CurrentTeacherName] [nvarchar]  Not NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ' Any failure here returns before the indexes or the version row are written, so the next
        ' call finds the version still stale and tries again.
        Dim rvCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If


        ' A new builder is used for each statement so earlier SQL is not sent again. Index names
        ' start with the table name because SQLite index names must be unique across the whole
        ' database, which lets the master and non-master tables keep separate indexes.
        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_ExamBoard On " & tableName & " (ExamBoard)")
        ' Supports AuditionApplicantItemLookupByExamBoardAsync, which filters on ExamBoard.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_Genre On " & tableName & " (Genre)")
        ' Supports AuditionApplicantItemLookupByGenreAsync.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_LearningDuration On " & tableName & " (LearningDuration)")
        ' Supports AuditionApplicantItemLookupByLearningDurationAsync.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_Subject On " & tableName & " (Subject)")
        ' Supports AuditionApplicantItemLookupBySubjectAsync.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_AuditionItem On " & tableName & " (AuditionItem)")
        ' Supports AuditionApplicantItemLookupByAuditionItemAsync.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_ExamBoardGradeCurrentEstimate On " & tableName & " (ExamBoardGradeCurrentEstimate)")
        ' Supports AuditionApplicantItemLookupByExamBoardGradeCurrentEstimateAsync.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_ExamBoardGrade On " & tableName & " (ExamBoardGrade)")
        ' Supports AuditionApplicantItemLookupByExamBoardGradeAsync.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        sqlStatement = New StringBuilder
        ' The builder will increment the next line Do not amend whitespace
        sqlStatement.AppendLine("CREATE INDEX " & tableName & "_AuditionApplicant On " & tableName & " (AuditionApplicant)")
        ' Supports AuditionApplicantItemLookupByAuditionApplicantAsync, the column the lookups
        ' also sort by when no sort order is configured.
        rvCreate = LocalDatabase.ExecuteLocalSQL(sqlStatement.ToString)
        If Not rvCreate.Success Then
          rvValue.Success = False
          rvValue.ErrorContext = rvCreate.ErrorContext
          Return rvValue
        End If

        ' The builder will decrement the next line Do not amend whitespace
        If rvVersion.ReplyObject = -1 Then
          ' Runs when GetLocalObjectVersionNo returned -1, adding the missing tblSyncTables row
          ' with the expected version. The version row is written last, so it never claims a
          ' schema that was not fully built.
          rvCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "'," & expectedObjectVersion & ")")
          If Not rvCreate.Success Then
            rvValue.Success = False
            rvValue.ErrorContext = rvCreate.ErrorContext
            Return rvValue
          End If
        Else
          ' A version row already exists but holds an older or different number, so it is
          ' overwritten with the expected version.
          rvCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & expectedObjectVersion & " where TableName = '" & tableName & "'")
          If Not rvCreate.Success Then
            rvValue.Success = False
            rvValue.ErrorContext = rvCreate.ErrorContext
            Return rvValue
          End If
        End If
        ' False tells the caller that the table was just created or emptied.
        ' GetAuditionApplicantItemToSyncAsync passes this flag on to GetToSyncAsync.
        rvValue.ReplyObject = False
      End If
      ' Marks the table as validated for later calls that read this list, on both the
      ' already-current path and the rebuilt path.
      LocalDatabase.ValidatedObjectList.Add(tableName & "")
    End If
    Return rvValue
  End Function

  ''' <summary>
  ''' Maps the current reader row to a lookup model. The required key columns go through Guid.Parse,
  ''' which throws FormatException on text that is not a Guid. Every caller runs this inside its own
  ''' Try, so a bad row ends the read with Success False.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionApplicantItemModel
    Dim rvValue As New LKAuditionApplicantItemModel
    rvValue.AuditionApplicantItem = Guid.Parse(sdr("AuditionApplicantItem"))
    rvValue.AuditionApplicant = Guid.Parse(sdr("AuditionApplicant"))
    rvValue.AuditionItem = Guid.Parse(sdr("AuditionItem"))
    ' Nullable text columns go through ReadSQLiteNullable and are cast to Guid?, so a NULL column
    ' becomes a model value with no Guid.
    rvValue.Genre = DirectCast(ReadSQLiteNullable(Of Guid)(sdr("Genre"), "Guid"), Guid?)
    rvValue.Subject = DirectCast(ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid"), Guid?)
    rvValue.ExamBoard = DirectCast(ReadSQLiteNullable(Of Guid)(sdr("ExamBoard"), "Guid"), Guid?)
    rvValue.ExamBoardGrade = DirectCast(ReadSQLiteNullable(Of Guid)(sdr("ExamBoardGrade"), "Guid"), Guid?)
    rvValue.ExamBoardGradeCurrentEstimate = DirectCast(ReadSQLiteNullable(Of Guid)(sdr("ExamBoardGradeCurrentEstimate"), "Guid"), Guid?)
    ' ExamYear is a NOT NULL int column, assigned straight from the reader's Object value through
    ' Visual Basic's implicit conversion.
    rvValue.ExamYear = sdr("ExamYear")
    ' Read as a nullable Guid, like the other reference columns.
    rvValue.LearningDuration = DirectCast(ReadSQLiteNullable(Of Guid)(sdr("LearningDuration"), "Guid"), Guid?)
    ' These two columns are NOT NULL in the schema, so they are assigned without a null check.
    rvValue.CurrentlyLearningAt = sdr("CurrentlyLearningAt")
    rvValue.CurrentTeacherName = sdr("CurrentTeacherName")
    ' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not copied onto the lookup model.
    Return rvValue
  End Function

  ''' <summary>
  ''' Has no access modifier, so it is Public by default. It returns the base SELECT with no WHERE
  ''' clause and no trailing space, so callers must start what they append with a space, as " where
  ''' ...".
  ''' </summary>
  Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"
    Return "Select * from " & tableName & ""
  End Function

#Region " AuditionApplicantItemGet(s) "

  ''' <summary>
  ''' Returns a list of AuditionApplicantItem models based on the incoming parameters
  ''' </summary>
  ''' <param name="IncludeArchive">True to return archived records also</param>
  ''' <param name="Offset">Used to indicate the starting point in the list of AuditionApplicantItems to be returned</param>
  ''' <param name="Take">The number of AuditionApplicantItems to be pulled starting at the offset</param>
  ''' <param name="UseMaster">Indicates if the AuditionApplicantItem data should be returned from the master database</param>
  ''' <returns>A list of AuditionApplicantItem model objects along with a server context object</returns>
  Public Async Function GetAuditionApplicantItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Example: IncludeArchive True, Offset 40 and Take 20 give
    ' "IncludeArchive=True&Offset=40&Take=20". Visual Basic formats Boolean values as True or
    ' False.
    Dim args = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    ' The route names the controller and the action. UseMaster is passed on to the base call
    ' unchanged.
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemListAsync", args, UseMaster).ConfigureAwait(False)
  End Function


#End Region


  ''' <summary>
  ''' Fetches one model by its key. Unlike the list methods, the route is just
  ''' "AuditionApplicantItem" with no action name. The dependants mask is passed through as a plain
  ''' integer, and what it selects is decided on the other side of the call.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemAsync(AuditionApplicantItem As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"AuditionApplicantItem={AuditionApplicantItem}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    ' GetAsync returns a single-model reply, while the methods below use GetListAsync and return
    ' list replies.
    Return Await GetAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Returns every model that references the given ExamBoard, loaded according to the same
  ''' dependants mask.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByExamBoardAsync(ExamBoard As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"ExamBoard={ExamBoard}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    ' The Guid is interpolated in its default hyphenated form, which the query string carries
    ' without further encoding.
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByExamBoardAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern as the ExamBoard query, keyed on Genre.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByGenreAsync(Genre As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"Genre={Genre}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByGenreAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern, keyed on LearningDuration.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByLearningDurationAsync(LearningDuration As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"LearningDuration={LearningDuration}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByLearningDurationAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern, keyed on Subject.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemBySubjectAsync(Subject As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"Subject={Subject}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemBySubjectAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern, keyed on AuditionItem.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByAuditionItemAsync(AuditionItem As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"AuditionItem={AuditionItem}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByAuditionItemAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern, keyed on ExamBoardGradeCurrentEstimate.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"ExamBoardGradeCurrentEstimate={ExamBoardGradeCurrentEstimate}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByExamBoardGradeCurrentEstimateAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern, keyed on ExamBoardGrade.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByExamBoardGradeAsync(ExamBoardGrade As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"ExamBoardGrade={ExamBoardGrade}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByExamBoardGradeAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Same pattern, keyed on AuditionApplicant, the parent reference of each item.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemByAuditionApplicantAsync(AuditionApplicant As Guid, AuditionApplicantItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
    ' Do Not Change Whitespace - Indentation incremented 
    Dim args = $"AuditionApplicant={AuditionApplicant}&AuditionApplicantItemDependantsMask={AuditionApplicantItemDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem/GetAuditionApplicantItemByAuditionApplicantAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Sends one model to the remote service and returns the base class's reply.
  ''' </summary>
  Public Async Function UpdateAuditionApplicantItemAsync(AuditionApplicantItemModel As AuditionApplicantItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    ' Do Not Change Whitespace - Indentation incremented
    Dim rvValue As ServerReplyContext = Await UpdateAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", AuditionApplicantItemModel, UseMaster).ConfigureAwait(False)

    ' Change tracking is cleared only after a successful send, so a model whose update failed
    ' stays marked as changed and can be sent again.
    If (rvValue.Success) Then AuditionApplicantItemModel.AcceptAllChanges()
    Return rvValue
  End Function

  ''' <summary>
  ''' Sends only the changed models from the list in one call. Passing Nothing throws when Count is
  ''' read.
  ''' </summary>
  Public Async Function UpdateAuditionApplicantItemListAsync(AuditionApplicantItemModels As List(Of AuditionApplicantItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    ' An empty list returns a new reply without any remote call.
    If (AuditionApplicantItemModels.Count > 0) Then
      ' Keeps models that are added, modified or flagged deleted. Because Or does not
      ' short-circuit, both checks run on every model. A non-empty list with no changed models
      ' still reaches UpdateListAsync, with an empty changedList.
      Dim changedList As List(Of AuditionApplicantItemModel) =
              (From m As AuditionApplicantItemModel In AuditionApplicantItemModels
               Where m.IsAddedOrModified() Or m.IsDeleted()).ToList
      ' Only the filtered list is sent, so unchanged models cost nothing in the request.
      Dim rvValue As ServerReplyContext = Await UpdateListAsync(Of AuditionApplicantItemModel)("AuditionApplicantItem", changedList, UseMaster).ConfigureAwait(False)

      ' Changes are accepted only on the models that were actually sent and only when the whole
      ' call succeeded.
      If (rvValue.Success) Then
        For Each m As AuditionApplicantItemModel In changedList
          m.AcceptAllChanges()
        Next
      End If
      Return rvValue
    Else
      Return New ServerReplyContext
    End If
  End Function

#Region " --- Sync Methods ---"


  ''' <summary>
  ''' Validates the local table first, so the table exists before GetToSyncAsync runs. It then
  ''' passes the validation's ReplyObject, True when the table was already current and False when it
  ''' was just rebuilt, along with the sync timestamp and paging values.
  ''' </summary>
  Public Async Function GetAuditionApplicantItemToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionApplicantItemModel))

    ' Validating here also writes any pending schema rebuild and version row before sync data is
    ' fetched.
    Dim rvValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If rvValidate.Success Then
      Return Await GetToSyncAsync(Of syncAuditionApplicantItemModel)("AuditionApplicantItem", rvValidate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

    Else
      ' On a validation failure, an empty list reply carrying the validation error is returned and
      ' no fetch is made.
      Dim RVal As New ServerLKModelListReplyContext(Of syncAuditionApplicantItemModel)
      RVal.SetError(rvValidate.ErrorContext, "")
      Return RVal
    End If


  End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list, so single and batch upserts follow the same
  ''' insert-or-update rules.
  ''' </summary>
  Public Async Function UpdateAuditionApplicantItemToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemModel As syncAuditionApplicantItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Return Await UpdateAuditionApplicantItemListToSyncAsync(RecordInSync, New List(Of syncAuditionApplicantItemModel) From {syncAuditionApplicantItemModel},
                                        UseMasterDatabase)

  End Function

  ''' <summary>
  ''' Upserts each sync model into the local table by its key. RecordInSync decides which timestamps
  ''' are written. A failed existence check stops the batch at once, while a failed insert or update
  ''' is recorded and the loop moves on to the next model.
  ''' </summary>
  Public Async Function UpdateAuditionApplicantItemListToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemModels As List(Of syncAuditionApplicantItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    ' Returned as created unless an error is recorded.
    Dim RVal As New ServerReplyContext
    Dim rvValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    ' Nothing is written when the table could not be validated.
    If Not rvValidate.Success Then Return rvValidate.ToServerReplyContext()

    Dim ObjectTable As String = "tblAuditionApplicantItem"

    If UseMasterDatabase Then ObjectTable &= "Master"

    ' Existence probe on the primary key. The three commands are built once and reused for every
    ' model, with their parameters cleared each time.
    Dim SQLPresent As New SqliteCommand("Select [AuditionApplicantItem] from " & ObjectTable & " where AuditionApplicantItem = @AuditionApplicantItem",
                                          LocalDatabase.LocalDatabaseConnection) With {
                                              .CommandType = System.Data.CommandType.Text
                                          }
    ' Rewrites every data column and both timestamps for the matching key. RecordDeleted is not in
    ' the SET list, so a soft-deleted row stays deleted after an update.
    Dim SQLUpdate As New SqliteCommand("Update " & ObjectTable & " Set [AuditionApplicantItem] = @AuditionApplicantItem," &
                                       "[AuditionApplicant] = @AuditionApplicant," &
                                       "[AuditionItem] = @AuditionItem," &
                                       "[Genre] = @Genre," &
                                       "[Subject] = @Subject," &
                                       "[ExamBoard] = @ExamBoard," &
                                       "[ExamBoardGrade] = @ExamBoardGrade," &
                                       "[ExamBoardGradeCurrentEstimate] = @ExamBoardGradeCurrentEstimate," &
                                       "[ExamYear] = @ExamYear," &
                                       "[LearningDuration] = @LearningDuration," &
                                       "[CurrentlyLearningAt] = @CurrentlyLearningAt," &
                                       "[CurrentTeacherName] = @CurrentTeacherName," &
                                       "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                                       " Where  [AuditionApplicantItem]= @AuditionApplicantItem",
                                          LocalDatabase.LocalDatabaseConnection) With {
                                            .CommandType = System.Data.CommandType.Text
                                        }

    ' New rows always start with RecordDeleted 0, written as a literal in the VALUES list.
    Dim SQLInsert As New SqliteCommand("Insert into " & ObjectTable & "([AuditionApplicantItem],[AuditionApplicant],[AuditionItem],[Genre],[Subject],[ExamBoard],[ExamBoardGrade],[ExamBoardGradeCurrentEstimate],[ExamYear],[LearningDuration],[CurrentlyLearningAt],[CurrentTeacherName],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]" &
                                         ") values " &
                                         "(@AuditionApplicantItem,@AuditionApplicant,@AuditionItem,@Genre,@Subject,@ExamBoard,@ExamBoardGrade,@ExamBoardGradeCurrentEstimate,@ExamYear,@LearningDuration,@CurrentlyLearningAt,@CurrentTeacherName,@ModifiedDateTime,@LastSyncDateTime,0" &
                                              ")", LocalDatabase.LocalDatabaseConnection) With {
                                                  .CommandType = System.Data.CommandType.Text
                                              }


    ' The outer Try covers failures outside the per-command Try blocks, such as a bad connection,
    ' and its Finally disposes all three commands.
    Try
      For Each syncAuditionApplicantItemModel In syncAuditionApplicantItemModels
        Dim itemPresent As Boolean = False

        ' For a new database the probe is skipped and every model is inserted, which saves one
        ' query per model.
        If LocalDatabase.IsNewDatabase Then
          itemPresent = False
        Else

          ' The command is reused, so parameters from the previous model must be removed or
          ' AddWithValue would add a duplicate name.
          SQLPresent.Parameters.Clear()

          ' The key is bound as Guid.ToString text, matching the form that the inserts write.
          SQLPresent.Parameters.AddWithValue("@AuditionApplicantItem", syncAuditionApplicantItemModel.AuditionApplicantItem.ToString())


          Try
            ' Any returned row means the key exists. The reader is drained and disposed before the
            ' update or insert runs on the same connection.
            Using sdr As SqliteDataReader = Await SQLPresent.ExecuteReaderAsync().ConfigureAwait(False)

              While sdr.Read
                itemPresent = True
              End While

            End Using

          Catch exSQLDataReader As Exception

            ' Returns at once. Models earlier in the list have already been written and are not
            ' rolled back, and later models are not attempted.
            RVal.Success = False
            RVal.ErrorContext = GetErrorContext(exSQLDataReader, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLPresent)

            Return RVal

          End Try

        End If

        ' An existing key is updated in place, and any other key is inserted.
        If itemPresent Then

          ' Clearing first matters because the timestamp parameters below are added in either
          ' branch.
          SQLUpdate.Parameters.Clear()
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@AuditionApplicantItem", syncAuditionApplicantItemModel.AuditionApplicantItem.ToString())
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@AuditionApplicant", syncAuditionApplicantItemModel.AuditionApplicant.ToString())
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@AuditionItem", syncAuditionApplicantItemModel.AuditionItem.ToString())
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@Genre", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.Genre, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@Subject", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.Subject, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@ExamBoard", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.ExamBoard, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@ExamBoardGrade", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.ExamBoardGrade, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@ExamBoardGradeCurrentEstimate", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.ExamBoardGradeCurrentEstimate, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@ExamYear", syncAuditionApplicantItemModel.ExamYear)
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@LearningDuration", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.LearningDuration, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@CurrentlyLearningAt", syncAuditionApplicantItemModel.CurrentlyLearningAt)
          ' Do Not Change Whitespace - Indentation incremented 
          SQLUpdate.Parameters.AddWithValue("@CurrentTeacherName", syncAuditionApplicantItemModel.CurrentTeacherName)

          ' RecordInSync True means the row now matches the server: ModifiedDateTime is cleared
          ' and LastSyncDateTime is set to now. False means a local edit: ModifiedDateTime is set
          ' to now and the model's own LastSyncDateTime is kept.
          If RecordInSync Then
            SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
            ' Local time formatted to the minute, so a time of 14:05:59 is stored as 14:05 and
            ' seconds are dropped.
            SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
          Else
            ' A non-null ModifiedDateTime marks the row as edited locally since its last sync.
            SQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
            SQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionApplicantItemModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
          End If

          Try

            ' The number of affected rows is not checked. The existence probe above already
            ' established that the row is present.
            Await SQLUpdate.ExecuteNonQueryAsync().ConfigureAwait(False)

          Catch exSQLUpdate As Exception

            ' The error is recorded but the loop continues, so a later failure replaces this
            ' ErrorContext and the reply shows only the last error.
            RVal.Success = False
            RVal.ErrorContext = GetErrorContext(exSQLUpdate, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLUpdate)

          Finally


          End Try


        Else

          ' The insert parameters are rebuilt from the model, with the same conversions as the
          ' update branch.
          SQLInsert.Parameters.Clear()
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@AuditionApplicantItem", syncAuditionApplicantItemModel.AuditionApplicantItem.ToString())
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@AuditionApplicant", syncAuditionApplicantItemModel.AuditionApplicant.ToString())
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@AuditionItem", syncAuditionApplicantItemModel.AuditionItem.ToString())
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@Genre", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.Genre, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@Subject", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.Subject, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@ExamBoard", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.ExamBoard, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@ExamBoardGrade", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.ExamBoardGrade, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@ExamBoardGradeCurrentEstimate", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.ExamBoardGradeCurrentEstimate, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@ExamYear", syncAuditionApplicantItemModel.ExamYear)
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@LearningDuration", ProxyHelper.SetSQLiteNullable(syncAuditionApplicantItemModel.LearningDuration, "Guid"))
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@CurrentlyLearningAt", syncAuditionApplicantItemModel.CurrentlyLearningAt)
          ' Do Not Change Whitespace - Indentation incremented 
          SQLInsert.Parameters.AddWithValue("@CurrentTeacherName", syncAuditionApplicantItemModel.CurrentTeacherName)

          ' The same timestamp rule as for updates, so a row gets the same sync state whether it
          ' was inserted or updated.
          If RecordInSync Then
            SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
            SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
          Else
            SQLInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
            SQLInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{syncAuditionApplicantItemModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
          End If


          Try


            ' An insert that hits an existing key, for example on a database flagged as new that
            ' already holds the row, lands in the Catch below.
            Await SQLInsert.ExecuteNonQueryAsync().ConfigureAwait(False)

          Catch exSQLInsert As Exception

            ' As with updates, the failure is recorded and the remaining models are still
            ' processed.
            RVal.Success = False
            RVal.ErrorContext = GetErrorContext(exSQLInsert, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLInsert)


          End Try


        End If

      Next

    Catch exErrorContext As Exception

      ' The connection string is attached to help diagnose connection-level failures.
      RVal.Success = False
      RVal.ErrorContext = GetErrorContext(exErrorContext, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      RVal.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString

    Finally
      ' Runs on every path, including the early Return from the probe's Catch.
      SQLPresent.Dispose()
      SQLUpdate.Dispose()
      SQLInsert.Dispose()
    End Try

    Return RVal

  End Function

  ''' <summary>
  ''' Removes one row locally. RecordInSync True deletes the row outright. False sets RecordDeleted
  ''' to 1, so the row stays in the table but every lookup filters it out.
  ''' </summary>
  Public Async Function DeleteAuditionApplicantItemToSyncAsync(RecordInSync As Boolean, AuditionApplicantItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim rvValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not rvValidate.Success Then Return rvValidate.ToServerReplyContext()
    Dim ObjectTable As String = "tblAuditionApplicantItem"

    ' change table name if we're using the master table
    If UseMasterDatabase Then ObjectTable &= "Master"
    Dim rvValue As New ServerReplyContext

    ' A hard delete is used when the server already knows about the deletion, so there is nothing
    ' left to report.
    If (RecordInSync) Then

      ' The key is bound as a parameter in the same Guid text form used by the inserts. A key that
      ' matches no row affects nothing and is still reported as success.
      Using sqlCommand As New SqliteCommand("Delete from " & ObjectTable & " where [AuditionApplicantItem] = @AuditionApplicantItem", LocalDatabase.LocalDatabaseConnection)
        sqlCommand.CommandType = CommandType.Text

        Try
          sqlCommand.Parameters.AddWithValue("@AuditionApplicantItem", AuditionApplicantItem.ToString())
          Await sqlCommand.ExecuteNonQueryAsync()
        Catch ex As Exception
          rvValue.Success = False
          rvValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
          rvValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
        End Try
      End Using

    Else

      ' A soft delete leaves the row in place so the pending deletion can still be read from the
      ' table. Other columns and timestamps are left unchanged.
      Using sqlCommand As New SqliteCommand("Update " & ObjectTable & " Set RecordDeleted = 1 where [AuditionApplicantItem] = @AuditionApplicantItem", LocalDatabase.LocalDatabaseConnection)
        sqlCommand.CommandType = CommandType.Text

        Try
          sqlCommand.Parameters.AddWithValue("@AuditionApplicantItem", AuditionApplicantItem.ToString())
          Await sqlCommand.ExecuteNonQueryAsync()
        Catch ex As Exception
          rvValue.Success = False
          rvValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          rvValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
        End Try
      End Using

    End If

    ' Success is cleared only by the Catch blocks. The number of affected rows is not checked.
    Return rvValue

  End Function

  ''' <summary>
  ''' The batch form of the single-key delete, with the same hard or soft choice applied to every
  ''' key in one statement.
  ''' </summary>
  Public Async Function DeleteAuditionApplicantItemListToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim rvValidate As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not rvValidate.Success Then Return rvValidate.ToServerReplyContext()
    Dim ObjectTable As String = "tblAuditionApplicantItem"

    ' change table name if we're using the master table
    If UseMasterDatabase Then ObjectTable &= "Master"
    ' Builds the IN list from the keys in Guid.ToString form, matching the stored key text.
    Dim guidString As String = ""
    For Each itemGuid In syncAuditionApplicantItemGuids
      If Not guidString = "" Then guidString &= ","
      ' Example: two keys give "'k1','k2'", each quoted, with a comma added before every key
      ' except the first.
      guidString &= "'" & itemGuid.ToString() & "'"
    Next
    Dim rvValue As New ServerReplyContext
    ' RecordInSync chooses between a hard delete and a RecordDeleted flag, as in the single-key
    ' method.
    If (RecordInSync) Then

      ' The key list is placed directly into the SQL text, so the statement's length grows with
      ' the number of keys.
      Dim sqlCommand As New SqliteCommand("Delete from " & ObjectTable & " where [AuditionApplicantItem] In (" & guidString & ")", LocalDatabase.LocalDatabaseConnection)

      Try
        sqlCommand.CommandType = CommandType.Text

        Await sqlCommand.ExecuteNonQueryAsync().ConfigureAwait(False)
      Catch ex As Exception
        rvValue.Success = False
        rvValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        rvValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
      Finally
        ' Disposed in Finally because this command is not held in a Using block.
        sqlCommand.Dispose()
      End Try

    Else

      ' Marks every listed key as deleted in one UPDATE. Keys with no row are ignored.
      Dim sqlCommand As New SqliteCommand("Update " & ObjectTable & " Set RecordDeleted = 1 where [AuditionApplicantItem] In (" & guidString & ")", LocalDatabase.LocalDatabaseConnection)

      Try
        sqlCommand.CommandType = CommandType.Text

        Await sqlCommand.ExecuteNonQueryAsync().ConfigureAwait(False)
      Catch ex As Exception
        rvValue.Success = False
        rvValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        rvValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
      Finally
        sqlCommand.Dispose()
      End Try

    End If

    Return rvValue

  End Function

#End Region

#Region " --- Lookup Methods ---"

  ''' <summary>
  ''' Returns lookup models for all non-deleted rows, optionally narrowed by a raw SQL Predicate.
  ''' The sort order comes from GetLookupListSortOrder, with a default ordering by
  ''' AuditionApplicant.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel)
    ' Validation runs before any query, so the table and its indexes exist when the SELECT runs.
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      ' A configured sort order replaces the default completely. The default qualifies the column
      ' with the table name, matching the qualified RecordDeleted filter.
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by " & tableName & ".AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' With no predicate, only the RecordDeleted filter is applied.
      If Predicate = "" Then
        sql &= " where " & tableName & ".RecordDeleted = 0 " & sortOrder
      Else
        ' The predicate is wrapped in parentheses so an OR inside it cannot escape the deleted-row
        ' filter. Example: "Genre = 'g' or Subject = 's'" becomes "where (Genre = 'g' or Subject =
        ' 's') and tblAuditionApplicantItem.RecordDeleted = 0".
        sql &= " where (" & Predicate & ")" & " and " & tableName & ".RecordDeleted = 0 " & sortOrder
      End If

      Using sqlCommand As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()

            While sdr.Read
              ' Rows are mapped one at a time. If ReadLookup throws, the rows mapped so far stay
              ' in ModelList and the Catch sets Success to False.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception

          ' The failing SQL text is attached so the generated statement can be inspected.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      ' The reply is returned whether or not the query failed, and Success tells the two cases
      ' apart.
      Return ModelList

    Else

      ' Validation failed, so the query is skipped and the validation error is passed on.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' Fetches one non-deleted row by its key. When no row matches, Model is never assigned and the
  ''' reply still reports success.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionApplicantItemModel))

    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim ModelList As New ServerLKModelReplyContext(Of LKAuditionApplicantItemModel)
      ' The key is formatted into the SQL text inside quotes, in the same Guid text form that the
      ' sync methods store.
      Using sqlCommand0 As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionApplicantItem = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand0.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await sqlCommand0.ExecuteReaderAsync()

            ' The key is the table's primary key, so at most one row is read and Model ends up
            ' with that row.
            While sdr.Read
              ModelList.Model = ReadLookup(sdr)
            End While

          End Using

          ' The Return inside the Using block still disposes the command.
          Return ModelList
        Catch ex As Exception
          ' A parse or query failure is returned in the same reply type, with the SQL attached.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand0)

          Return ModelList
        End Try
      End Using

    Else

      ' A separate reply is created here because ModelList is declared only inside the success
      ' branch.
      Dim rvError As New ServerLKModelReplyContext(Of LKAuditionApplicantItemModel)
      rvError.Success = False
      rvError.ErrorContext = rvValidateLocalTable.ErrorContext
      Return rvError

    End If

  End Function


  ''' <summary>
  ''' Lists the non-deleted rows whose ExamBoard equals the given Guid, helped by the ExamBoard
  ''' index built during validation.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByExamBoardAsync(ExamBoard As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        ' Unlike the general lookup, the default sort column is not qualified with the table name.
        ' A single-table SELECT resolves it either way.
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' The {0} placeholder is filled below by String.Format, which writes the Guid in its default
      ' hyphenated form, matching the text stored by the sync methods.
      sql &= " where ExamBoard = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      ' String.Format runs over the whole statement, including the sort order text.
      Using sqlCommand As New SqliteCommand(String.Format(sql, ExamBoard), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Each row is mapped with ReadLookup. An unparsable Guid ends the loop through the
              ' Catch below, keeping the rows read so far.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' The error and the SQL text are recorded, and the partially filled list is still
          ' returned below.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' Validation failed, so no query is run and the validation error is returned with an empty
      ' list.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' The same filtered-lookup pattern, matching rows whose Genre equals the given Guid.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByGenreAsync(Genre As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' Rows with a NULL Genre never match, because an equality test with NULL in SQL is never
      ' true.
      sql &= " where Genre = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, Genre), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Rows arrive in the configured or default sort order and are appended in that
              ' order.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' Failures are returned in the reply instead of being rethrown.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' The validation error is passed through unchanged.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' The same pattern, matching on LearningDuration.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByLearningDurationAsync(LearningDuration As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' The Guid is compared as text against the LearningDuration column, whose index is built
      ' during validation.
      sql &= " where LearningDuration = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, LearningDuration), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Mapped with the same ReadLookup rules as the other lookups.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' The list is returned with Success False and the SQL attached.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' No query is made when validation fails.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' The same pattern, matching on Subject.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupBySubjectAsync(Subject As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' Deleted rows are filtered out here as in every lookup, so soft-deleted items never appear.
      sql &= " where Subject = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, Subject), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Rows are appended in sort order.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' The error details include the executed SQL text.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' The validation error is returned with an empty list.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' The same pattern, matching on AuditionItem, a NOT NULL column, so every row has a value to
  ''' compare.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByAuditionItemAsync(AuditionItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' Filters on AuditionItem together with the deleted-row flag.
      sql &= " where AuditionItem = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, AuditionItem), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Each row is mapped into a lookup model.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' A failure ends the read, and the rows mapped so far are kept.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' No query is made when validation fails.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' The same pattern, matching on ExamBoardGradeCurrentEstimate.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' Rows whose estimate is NULL are never returned by this query.
      sql &= " where ExamBoardGradeCurrentEstimate = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, ExamBoardGradeCurrentEstimate), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Each row is mapped with ReadLookup.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' The failure and its SQL are recorded in the reply.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' The validation error is passed through.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' The same pattern, matching on ExamBoardGrade.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' Filters on ExamBoardGrade together with the deleted-row flag, helped by its index.
      sql &= " where ExamBoardGrade = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, ExamBoardGrade), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Rows are appended in sort order.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' The error and the SQL are stored, and the partial list is returned.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' No query is made when validation fails.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function


  ''' <summary>
  ''' Lists the non-deleted items of one applicant. With the default sort, every returned row shares
  ''' the same AuditionApplicant, so the order among them is left to SQLite.
  ''' </summary>
  Public Async Function AuditionApplicantItemLookupByAuditionApplicantAsync(AuditionApplicant As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemModel))

    Dim ModelList As New ServerModelListReplyContext(Of LKAuditionApplicantItemModel)
    Dim rvValidateLocalTable As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim tableName As String = "tblAuditionApplicantItem"
    ' change table name if we're using the master table
    If UseMasterDatabase Then tableName &= "Master"

    If rvValidateLocalTable.Success Then

      Dim sql As String = ""
      Dim sortOrder As String = GetLookupListSortOrder()
      If sortOrder = "" Then
        sortOrder = "order by AuditionApplicant"
      End If
      sql = LookupSQL(UseMasterDatabase)
      ' Filters on the NOT NULL AuditionApplicant column, helped by its index.
      sql &= " where AuditionApplicant = '{0}' and " & tableName & ".RecordDeleted=0 " & sortOrder

      Using sqlCommand As New SqliteCommand(String.Format(sql, AuditionApplicant), LocalDatabase.LocalDatabaseConnection)
        Try
          sqlCommand.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await sqlCommand.ExecuteReaderAsync()
            While sdr.Read
              ' Each row is mapped with ReadLookup.
              ModelList.ModelList.Add(ReadLookup(sdr))
            End While

          End Using

        Catch ex As Exception
          ' The failure and its SQL are recorded in the reply.
          ModelList.Success = False
          ModelList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)

        End Try
      End Using

      Return ModelList

    Else

      ' The validation error is returned with an empty list.
      ModelList.Success = False
      ModelList.ErrorContext = rvValidateLocalTable.ErrorContext
      Return ModelList

    End If

  End Function

#End Region

End Class
