' Keeps a local SQLite copy of pupil-to-school enrolment rows in step with a server, and answers
' lookups from that copy. Server calls hand a resource path and query string to base-class helpers
' such as GetListAsync and UpdateListAsync. Every local operation first calls ValidateLocalTable,
' which builds tblPupilSchool, or tblPupilSchoolMaster when the master flag is set, and caches the
' name in LocalDatabase.ValidatedObjectList so later calls skip the check. Sync methods upsert,
' hard-delete or soft-delete rows, and lookup methods read rows not flagged deleted through
' LookupSQL and ReadLookup. Each method rebuilds the table name from the same flag, so validation
' and query must be given the same flag to reach the same table.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text
''' <summary>
''' Works through LocalDatabase, APIKey and the request helpers inherited from TortenixBaseProxy,
''' and adds no fields of its own.
''' </summary>
Public Class PupilSchoolProxy
    Inherits TortenixBaseProxy


    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Stores the key in the inherited APIKey property after the base constructor has run. The
    ''' parameterless overload leaves that property as the base sets it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Ensures the local enrolment table exists at the required version, creating it and its
    ''' indexes when needed. Returns Success False when the version lookup, existence check, drop
    ''' or a create statement fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True and is set False only when the table is rebuilt, so True tells
        ' the caller the existing table was kept. GetPupilSchoolToSyncAsync passes this flag on to
        ' GetToSyncAsync.
        Dim _result As New ServerObjectReplyContext(Of Boolean) With
                {
                    .ReplyObject = True
                }
        Dim strTableName As String = "tblPupilSchool"
        'if we are using masters then append master to the table name.
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        ' The cache key includes the Master suffix, so the two tables are checked and cached
        ' apart. A cached name skips all version and schema work and returns the default True
        ' reply.
        if not  LocalDatabase.ValidatedObjectList.Contains(strTableName) then 
            'get the version number of the pupil school table
            Const _requiredVersion As Integer = 1
            ' A version of -1 is handled further down as having no tblSyncTables row, which leads
            ' to an insert instead of an update there.
            Dim _versionNoResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If Not _versionNoResult.Success Then
                Return _versionNoResult.asServerObjectReplyContext(False)
            End If
            Dim _tableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName)
            If Not _tableExistsResult.Success Then
                Return _tableExistsResult
            End If
        
            ' Rebuilds when the stored version is not 1 or the table is missing. Example: version
            ' 1 with the table present goes straight to caching; version 0 with the table present
            ' drops it, recreates it and updates the sync row; version 1 with no table just
            ' creates it.
            If _versionNoResult.ReplyObject <> _requiredVersion OrElse Not _tableExistsResult.ReplyObject Then

                ' A plain DROP TABLE on a missing table returns a SQLite error, so the drop runs
                ' only when the existence check said the table is there. A rebuild discards every
                ' local row, and the next sync refills them.
                If _tableExistsResult.ReplyObject Then
                    'now drop the table and disable the record in the sync list
                    Dim _dropTableResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "")
                    If Not _dropTableResult.Success Then
                        _result.Success = False
                        _result.ErrorContext = _dropTableResult.ErrorContext
                        Return _result
                    End If
                End If
                'now create the table
                Dim sbCreateSQL As New StringBuilder

                ' Both keys are stored as GUID text, which is why ReadLookup uses Guid.Parse and
                ' the sync writers bind ToString values. RecordDeleted has no default, so every
                ' insert has to supply it.
                sbCreateSQL.AppendLine("CREATE TABLE " & strTableName & "(")
                sbCreateSQL.AppendLine("  [PupilSchool] [text]  Not NULL Primary Key, ")
                sbCreateSQL.AppendLine("  [SchoolID] [text]  NULL, ")
                sbCreateSQL.AppendLine("  [PupilID] [text]  Not NULL, ")
                sbCreateSQL.AppendLine("  [EducationEstablishment] [nvarchar]  Not NULL, ")
                sbCreateSQL.AppendLine("  [StartDate] [datetime]  Not NULL, ")
                sbCreateSQL.AppendLine("  [EndDate] [datetime]  NULL, ")
                sbCreateSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbCreateSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbCreateSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim _createTableResult = LocalDatabase.ExecuteLocalSQL(sbCreateSQL.ToString)
                If Not _createTableResult.Success Then
                    _result.Success = False
                    _result.ErrorContext = _createTableResult.ErrorContext
                    Return _result
                End If
                'now for pupil ID
                sbCreateSQL = New StringBuilder

                ' SQLite index names are shared across the whole schema, so each name is built
                ' from the table name so that the master and normal tables do not clash. These
                ' indexes back the lookups by PupilID and by SchoolID.
                sbCreateSQL.AppendLine("CREATE INDEX " & strTableName & "_PupilID On " & strTableName & " (PupilID)")
                _createTableResult = LocalDatabase.ExecuteLocalSQL(sbCreateSQL.ToString)
                If Not _createTableResult.Success Then
                    _result.Success = False
                    _result.ErrorContext = _createTableResult.ErrorContext
                    Return _result
                End If
                'now for school ID
                sbCreateSQL = New StringBuilder

                sbCreateSQL.AppendLine("CREATE INDEX " & strTableName & "_SchoolID On " & strTableName & " (SchoolID)")
                _createTableResult = LocalDatabase.ExecuteLocalSQL(sbCreateSQL.ToString)
                If Not _createTableResult.Success Then
                    _result.Success = False
                    _result.ErrorContext = _createTableResult.ErrorContext
                    Return _result
                End If
                ' The version written here is the literal 1 in both statements, so raising
                ' _requiredVersion means changing these literals as well. Otherwise every call
                ' would find a mismatch and rebuild.
                If _versionNoResult.ReplyObject = -1 Then
                    'insert into the synctables
                    _createTableResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & strTableName & "',1)")
                    If Not _createTableResult.Success Then
                        _result.Success = False
                        _result.ErrorContext = _createTableResult.ErrorContext
                        Return _result
                    End If
                Else
                    'update the synctables
                    _createTableResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & strTableName & "'")
                    If Not _createTableResult.Success Then
                        _result.Success = False
                        _result.ErrorContext = _createTableResult.ErrorContext
                        Return _result
                    End If
                End If
                ' Tells the caller the table is new and empty.
                _result.ReplyObject = False
            End If
            'we are good now
            LocalDatabase.ValidatedObjectList.Add(strTableName)
        end if
        ' Each failure path returns before the name is added to the cache, so the next call
        ' retries the whole check.
        Return _result
    End Function
    ''' <summary>
    ''' Maps one reader row to a lookup model by column name. PupilSchool and PupilID must hold
    ''' parseable GUID text, or Guid.Parse throws and the calling lookup's catch turns that into a
    ''' failed reply. The nullable SchoolID and EndDate columns go through
    ''' ProxyHelper.ReadSQLiteNullable with a type name.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKPupilSchoolModel
        Dim _result As New LKPupilSchoolModel
        _result.PupilSchool = Guid.Parse(sdr("PupilSchool"))
        _result.SchoolID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("SchoolID"), "Guid")
        _result.PupilID = Guid.Parse(sdr("PupilID"))
        _result.EducationEstablishment = sdr("EducationEstablishment")
        ' The reader value is an Object, and this assignment relies on Visual Basic converting it
        ' to Date. The sync writers store this column as "yyyy-MM-dd HH:mm" text.
        _result.StartDate = sdr("StartDate")
        _result.EndDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("EndDate"), "DateTime")
        Return _result
    End Function
    ''' <summary>
    ''' Returns the bare select with no trailing space, so callers add their own " where ..."
    ''' clause. The lookups depend on Select * returning every column that ReadLookup reads by name.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim strTableName As String = "tblPupilSchool"
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        Return "Select * from " & strTableName & ""
    End Function
    'this is the section where the api calls to the server will be put
    Public Async Function GetPupilSchoolListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        ' A Boolean is interpolated as True or False. Example: IncludeArchive true, Offset 0 and
        ' Take 50 give IncludeArchive=True&Offset=0&Take=50.
        Dim strParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' The base GetListAsync builds and sends the request from the path and query string.
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' context.
        Return Await Me.GetListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolListAsync", strParameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetPupilSchoolAsync(ByVal PupilSchool As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of PupilSchoolModel))
        Dim strParameters = $"PupilSchool={PupilSchool}"
        ' A single record uses the bare resource name "PupilSchool" instead of an action path. The
        ' GUID is interpolated in its default hyphenated form.
        Return Await Me.GetAsync(Of PupilSchoolModel)("PupilSchool", strParameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetPupilSchoolByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        Dim strParameters = $"PupilID={PupilID}"
        ' Same pattern as the single-record call, but it returns a list of the enrolments for one
        ' pupil.
        Return Await Me.GetListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolByPupilIDAsync", strParameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetPupilSchoolBySchoolIDAsync(ByVal SchoolID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PupilSchoolModel))
        Dim strParameters = $"SchoolID={SchoolID}"
        ' Returns a list of the enrolments for one school.
        Return Await Me.GetListAsync(Of PupilSchoolModel)("PupilSchool/GetPupilSchoolBySchoolIDAsync", strParameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdatePupilSchoolAsync(ByVal PupilSchoolModel As PupilSchoolModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'get the resource address
        Dim _result As ServerReplyContext = Await Me.UpdateAsync(Of PupilSchoolModel)("PupilSchool", PupilSchoolModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful save, so a failed call leaves the model's
        ' change tracking in place and it can be sent again.
        If _result.Success Then PupilSchoolModel.AcceptAllChanges()
        'return the result
        Return _result
    End Function
    Public Async Function UpdatePupilSchoolListAsync(ByVal PupilSchoolModels As List(Of PupilSchoolModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list makes no request. A null list throws on Count.
        If PupilSchoolModels.Count > 0 Then
            'get the resource address
            Dim _selectedList As List(Of PupilSchoolModel) = (From m In PupilSchoolModels
            Where m.IsAddedOrModified Or m.IsDeleted()).ToList
            Dim _result As ServerReplyContext = Await Me.UpdateListAsync(Of PupilSchoolModel)("PupilSchool", _selectedList, UseMaster).ConfigureAwait(False)
            If _result.Success Then
                ' Only the models that were actually sent have their changes accepted.
                For Each itmMododel As PupilSchoolModel In _selectedList
                    itmMododel.AcceptAllChanges()
                Next
            End If
            'return the result
            Return _result
        Else
            ' No request is made, and a freshly constructed reply is returned.
            Return New ServerReplyContext
        End If
    End Function
    'sync section 
    Public Async Function GetPupilSchoolToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPupilSchoolModel))
        'validate the local table
        Dim _validateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' Validation runs first, so the table exists before any sync data arrives. Its
        ' ReplyObject, False right after a rebuild, is passed to GetToSyncAsync as the second
        ' argument.
        If _validateResults.Success Then
            Return Await Me.GetToSyncAsync(Of syncPupilSchoolModel)("PupilSchool", _validateResults.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim _result As New ServerLKModelListReplyContext(Of syncPupilSchoolModel)
            ' Copies the validation error into the list reply with an empty message.
            _result.SetError(_validateResults.ErrorContext, "")
            Return _result
        End If
    End Function
    Public Async Function UpdatePupilSchoolToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPupilSchoolModel As syncPupilSchoolModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the model in a one-element list, so single and batch updates share one upsert
        ' path.
        Return Await UpdatePupilSchoolListToSyncAsync(RecordInSync, New List(Of syncPupilSchoolModel) From {syncPupilSchoolModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' For each model, checks by primary key whether a row exists, then updates or inserts it.
    ''' RecordInSync picks the timestamps: True clears ModifiedDateTime and stamps LastSyncDateTime
    ''' with now; False stamps ModifiedDateTime with now and keeps the model's own LastSyncDateTime,
    ''' marking the row as locally changed.
    ''' </summary>
    Public Async Function UpdatePupilSchoolListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPupilSchoolModels As List(Of syncPupilSchoolModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'update local db
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResult.Success Then
            Return ValidateResult.ToServerReplyContext
        End If
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then _tableName &= "Master"

        ' The three commands are built once and reused for each model, with their parameters
        ' cleared and refilled on each pass. The table name is concatenated because SQLite cannot
        ' bind identifiers as parameters.
        Dim SqliteCheck As New SqliteCommand("Select [PupilSchool] from " & _tableName & " where PupilSchool = @PupilSchool",
                                             LocalDatabase.LocalDatabaseConnection)
        SqliteCheck.CommandType = CommandType.Text
        ' RecordDeleted is not in the SET list, so the update leaves any existing soft-delete flag
        ' as it was.
        Dim SqliteUpdate As New SqliteCommand("Update " & _tableName & " Set " &
                                              "[PupilSchool] = @PupilSchool,[SchoolID] = @SchoolID,[PupilID] = @PupilID,[EducationEstablishment] = @EducationEstablishment,[StartDate] = @StartDate,[EndDate] = @EndDate,[ModifiedDateTime] = @ModifiedDateTime, " &
                                              "[LastSyncDateTime] = @LastSyncDateTime " &
                                              "Where  [PupilSchool]= @PupilSchool",
                                              LocalDatabase.LocalDatabaseConnection)
        SqliteUpdate.CommandType = CommandType.Text
        ' RecordDeleted is written as the literal 0, which meets the column's NOT NULL rule and
        ' makes each inserted row visible to the lookups.
        Dim SqliteInsert As New SqliteCommand("Insert into " & _tableName & "(" &
                                              "[PupilSchool],[SchoolID],[PupilID],[EducationEstablishment],[StartDate],[EndDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]" &
                                              ") values (" &
                                              "@PupilSchool,@SchoolID,@PupilID,@EducationEstablishment,@StartDate,@EndDate,@ModifiedDateTime,@LastSyncDateTime,0" &
                                              ")", LocalDatabase.LocalDatabaseConnection)
        SqliteInsert.CommandType = CommandType.Text
        'define the result
        Dim _updateToSyncResult As New ServerReplyContext
        Try
            For Each _PupilSchoolModel In syncPupilSchoolModels
                'for now set the record already in sync to false
                Dim _recordInSync As Boolean = False
                'check for new database before doing a check
                If LocalDatabase.IsNewDatabase Then
                    _recordInSync = False
                Else
                    'set up the sqlite command to read the primary key from the table
                    SqliteCheck.Parameters.Clear()
                    ' The key is bound as text in the same GUID format used on insert, so the
                    ' string comparison in SQLite matches.
                    SqliteCheck.Parameters.AddWithValue("@PupilSchool", _PupilSchoolModel.PupilSchool.ToString)
                    'process sql   
                    Try
                        Using sdr = Await SqliteCheck.ExecuteReaderAsync()
                            ' Any returned row means the record exists. The primary key allows at
                            ' most one.
                            While sdr.Read
                                _recordInSync = True
                            End While
                        End Using
                    Catch ex As Exception
                        _updateToSyncResult.Success = False
                        _updateToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _updateToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCheck)
                        Return _updateToSyncResult
                    End Try
                End If

                'check for record exists
                If _recordInSync Then
                    SqliteUpdate.Parameters.Clear()
                    'process sql
                    Try
                        SqliteUpdate.Parameters.AddWithValue("@PupilSchool", _PupilSchoolModel.PupilSchool.ToString)
                        SqliteUpdate.Parameters.AddWithValue("@SchoolID", ProxyHelper.SetSQLiteNullable(_PupilSchoolModel.SchoolID, "Guid"))
                        SqliteUpdate.Parameters.AddWithValue("@PupilID", _PupilSchoolModel.PupilID.ToString)
                        SqliteUpdate.Parameters.AddWithValue("@EducationEstablishment", _PupilSchoolModel.EducationEstablishment)
                        ' Dates are kept to the minute. Example: a start time of 14:07:33 is
                        ' stored as 14:07, and the seconds are lost.
                        SqliteUpdate.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", _PupilSchoolModel.StartDate))
                        SqliteUpdate.Parameters.AddWithValue("@EndDate", ProxyHelper.SetSQLiteNullable(_PupilSchoolModel.EndDate, "DateTime"))

                        ' The same timestamp rule applies here as on the insert branch below.
                        If RecordInSync Then
                            SqliteUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Now is local machine time, in the same minute-precision format.
                            SqliteUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now))
                        Else
                            SqliteUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now))
                            SqliteUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", _PupilSchoolModel.LastSyncDateTime))
                        End If

                        ' A failure here returns at once, and the Finally block still disposes all
                        ' three commands.
                        Await SqliteUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        _updateToSyncResult.Success = False
                        _updateToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _updateToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteUpdate)
                        Return _updateToSyncResult
                    End Try
                Else
                    Try
                        SqliteInsert.Parameters.Clear()
                        SqliteInsert.Parameters.AddWithValue("@PupilSchool", _PupilSchoolModel.PupilSchool.ToString)
                        SqliteInsert.Parameters.AddWithValue("@SchoolID", ProxyHelper.SetSQLiteNullable(_PupilSchoolModel.SchoolID, "Guid"))
                        SqliteInsert.Parameters.AddWithValue("@PupilID", _PupilSchoolModel.PupilID.ToString)
                        SqliteInsert.Parameters.AddWithValue("@EducationEstablishment", _PupilSchoolModel.EducationEstablishment)
                        SqliteInsert.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", _PupilSchoolModel.StartDate))
                        SqliteInsert.Parameters.AddWithValue("@EndDate", ProxyHelper.SetSQLiteNullable(_PupilSchoolModel.EndDate, "DateTime"))
                        If RecordInSync Then
                            SqliteInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqliteInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now))
                        Else
                            SqliteInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Now))
                            SqliteInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", _PupilSchoolModel.LastSyncDateTime))
                        End If
                        Await SqliteInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        _updateToSyncResult.Success = False
                        _updateToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        _updateToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteInsert)
                        ' Leaves the loop instead of returning. The method then returns the failed
                        ' reply after the Finally block has disposed the commands, and earlier
                        ' rows in the batch stay written.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the inner handlers, such as binding the check parameter or
            ' iterating a null list. The connection string is recorded to help trace which
            ' database was used.
            _updateToSyncResult.Success = False
            _updateToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            _updateToSyncResult.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally also runs on the early Returns inside the loop, so the commands are disposed
            ' on every exit path.
            SqliteCheck.Dispose()
            SqliteUpdate.Dispose()
            SqliteInsert.Dispose()
        End Try
        Return _updateToSyncResult
    End Function
    ''' <summary>
    ''' Deletes one local row by key after validating the table. A key that matches no row affects
    ''' nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeletePupilSchoolToSyncAsync(ByVal RecordInSync As Boolean, ByVal PupilSchool As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'validate the local table
        'get the table name
        Dim _validateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateResults.Success Then
            Return _validateResults.ToServerReplyContext
        End If
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then _tableName &= "Master"

        'check to see if we need to delete the record
        Dim _result As New ServerReplyContext
        ' When the server already agrees, the row is removed outright. Otherwise RecordDeleted = 1
        ' marks it, so lookups that filter on RecordDeleted = 0 hide it while the row stays until
        ' it is synced.
        If RecordInSync Then
            Using Sqlite As New SqliteCommand("Delete from " & _tableName & " where [PupilSchool] = @PupilSchool",
                                            LocalDatabase.LocalDatabaseConnection)
                Sqlite.CommandType = CommandType.Text
                Try
                    Sqlite.Parameters.AddWithValue("@PupilSchool", PupilSchool.ToString)
                    Await Sqlite.ExecuteNonQueryAsync()
                Catch ex As Exception
                    _result.Success = False
                    _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlite)
                End Try
            End Using
        Else
            Using Sqlite As New SqliteCommand("Update " & _tableName & " Set RecordDeleted = 1 where [PupilSchool] = @PupilSchool",
                                            LocalDatabase.LocalDatabaseConnection)
                Sqlite.CommandType = CommandType.Text
                Try
                    Sqlite.Parameters.AddWithValue("@PupilSchool", PupilSchool.ToString)
                    Await Sqlite.ExecuteNonQueryAsync()
                Catch ex As Exception
                    _result.Success = False
                    _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlite)
                End Try
            End Using
        End If
        Return _result
    End Function
    ''' <summary>
    ''' Batch form of the single delete, using one IN clause for every key instead of a command per
    ''' key.
    ''' </summary>
    Public Async Function DeletePupilSchoolListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPupilSchoolGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'validate the local table
        'get the table name
        Dim _validateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateResults.Success Then
            Return _validateResults.ToServerReplyContext
        End If
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then _tableName &= "Master"
        'get a key value list of the guids to delimit
        Dim _delimitedKeyValues As String = ""
        ' Adds a comma before each value except the first. Example: keys A and B give 'A','B',
        ' producing "In ('A','B')".
        For Each _guid In syncPupilSchoolGuids
            If _delimitedKeyValues <> "" Then _delimitedKeyValues &= ","
            _delimitedKeyValues &= "'" & _guid.ToString & "'"
        Next
        'check to see if we need to delete the record
        Dim _result As New ServerReplyContext
        ' Same hard-delete versus soft-delete choice as the single-key method.
        If RecordInSync Then
            Using Sqlite As New SqliteCommand("Delete from " & _tableName & " where [PupilSchool] In " &
                                            "(" & _delimitedKeyValues & ")",
                                            LocalDatabase.LocalDatabaseConnection)
                Sqlite.CommandType = CommandType.Text
                Try
                    Await Sqlite.ExecuteNonQueryAsync()
                Catch ex As Exception
                    _result.Success = False
                    _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlite)
                End Try
            End Using
        Else
            Using Sqlite As New SqliteCommand("Update " & _tableName & " Set RecordDeleted = 1 where [PupilSchool] In " &
                                            "(" & _delimitedKeyValues & ")",
                                            LocalDatabase.LocalDatabaseConnection)
                Sqlite.CommandType = CommandType.Text
                Try
                    Await Sqlite.ExecuteNonQueryAsync()
                Catch ex As Exception
                    _result.Success = False
                    _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlite)
                End Try
            End Using
        End If
        Return _result
    End Function
    'lookup section
    Public Async Function PupilSchoolLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPupilSchoolModel))
        'define the reply
        Dim _result As New ServerLKModelListReplyContext(Of LKPupilSchoolModel)
        'check if table is validated, but only if needs to
        Dim _valdiateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then
            _tableName &= "Master"
        End If
        If _valdiateResults.Success Then
            'set the parameter used to restrict the update
            Dim _sqlPredicate As String = ""
            'work out sort order
            Dim _lookupSortOrder As String = GetLookupListSortOrder()
            If _lookupSortOrder = "" Then
                _lookupSortOrder = "order by " & _tableName & ".SchoolID"
            End If
            'now specify the activities
            _sqlPredicate = LookupSQL(UseMasterDatabase)
            ' The caller's predicate is raw SQL, wrapped in parentheses so an OR inside it stays
            ' under the RecordDeleted filter. Example: "PupilID = 'x' or SchoolID = 'y'" becomes
            ' "where (PupilID = 'x' or SchoolID = 'y') and tblPupilSchool.RecordDeleted = 0 order
            ' by tblPupilSchool.SchoolID".
            If Predicate = "" Then
                _sqlPredicate &= " where " & _tableName & ".RecordDeleted = 0 " & _lookupSortOrder
            Else
                _sqlPredicate &= " where (" & Predicate & ") and " & _tableName & ".RecordDeleted = 0 " & _lookupSortOrder
            End If

            'create the sqlite command
            Using sqlite As New SqliteCommand(_sqlPredicate, LocalDatabase.LocalDatabaseConnection)
                'process sql
                Try
                    sqlite.CommandType = CommandType.Text
                    Using sdr = Await sqlite.ExecuteReaderAsync()
                        While sdr.Read
                            ' A row that ReadLookup cannot parse sends control to the catch. The
                            ' reply then has Success False, and the rows read before it remain in
                            ' ModelList.
                            _result.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return _result
                Catch ex As Exception
                    _result.Success = False
                    _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite)
                    Return _result
                End Try
            End Using
        Else
            'return the error
            _result.Success = False
            ' Passes the validation error through without querying.
            _result.ErrorContext = _valdiateResults.ErrorContext
            Return _result
        End If
    End Function
    ''' <summary>
    ''' Returns the row with this key that is not flagged deleted. When nothing matches, Model keeps
    ''' its default and the reply is still returned without an error.
    ''' </summary>
    Public Async Function PupilSchoolLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPupilSchoolModel))
        'check if table is validated, but only if needs to
        Dim _valdiateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _valdiateResults.Success Then
            Return New ServerLKModelReplyContext(Of LKPupilSchoolModel) With {.Success = False, .ErrorContext = _valdiateResults.ErrorContext}
        End If
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then _tableName &= "Master"

        Dim _result As New ServerLKModelReplyContext(Of LKPupilSchoolModel)

        ' The GUID is formatted into the SQL as quoted text, so it must match the stored ToString
        ' form. String.Format sees only the {0} placeholder, because LookupSQL adds no braces.
        Using sqlite As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where PupilSchool = '{0}' and " & _tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            'process sql
            Try
                sqlite.CommandType = CommandType.Text
                Using sdr = Await sqlite.ExecuteReaderAsync()
                    While sdr.Read
                        ' The loop keeps the last row read, and the primary key limits the result
                        ' to one row.
                        _result.Model = ReadLookup(sdr)
                    End While
                End Using
                Return _result
            Catch ex As Exception
                _result.Success = False
                _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite)
                Return _result
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Lists the enrolments for one pupil. Unlike the general lookup, it returns a
    ''' ServerModelListReplyContext and uses an unqualified SchoolID as the default sort.
    ''' </summary>
    Public Async Function PupilSchoolLookupByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilSchoolModel))
        'define the reply
        Dim _result As New ServerModelListReplyContext(Of LKPupilSchoolModel)
        'check if table is validated
        Dim _validateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateResult.Success Then
            _result.Success = False
            _result.ErrorContext = _validateResult.ErrorContext
            Return _result
        End If
        'we can now safely use _tablename is all our scripts from now on
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then _tableName &= "Master"
        'set the parameter used to update the list
        Dim _sqlPredicate As String = ""
        Dim _sqlSortOrder As String = GetLookupListSortOrder()
        If _sqlSortOrder = "" Then
            _sqlSortOrder = "order by SchoolID"
        End If

        ' {0} is left in the text and filled by String.Format below with the GUID in its default
        ' hyphenated form, matching the stored PupilID text. The query can use the PupilID index.
        _sqlPredicate = LookupSQL(UseMasterDatabase) & " where PupilID = '{0}' and " & _tableName & ".RecordDeleted=0 " & _sqlSortOrder
        'create the sqlite command
        Using sqlite As New SqliteCommand(String.Format(_sqlPredicate, PupilID), LocalDatabase.LocalDatabaseConnection)
            'process sql
            Try
                sqlite.CommandType = CommandType.Text
                Using sdr = Await sqlite.ExecuteReaderAsync()
                    While sdr.Read
                        _result.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return _result
            Catch ex As Exception
                _result.Success = False
                _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite)
                Return _result
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Mirrors the PupilID lookup, filtering on SchoolID instead.
    ''' </summary>
    Public Async Function PupilSchoolLookupBySchoolIDAsync(ByVal SchoolID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilSchoolModel))
        'define the reply
        Dim _result As New ServerModelListReplyContext(Of LKPupilSchoolModel)
        'check if table is validated
        Dim _validateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not _validateResult.Success Then
            _result.Success = False
            _result.ErrorContext = _validateResult.ErrorContext
            Return _result
        End If
        'we can now safely use _tablename is all our scripts from now on
        Dim _tableName As String = "tblPupilSchool"
        If UseMasterDatabase Then _tableName &= "Master"
        'set the parameter used to update the list
        Dim _sqlPredicate As String = ""
        Dim _sqlSortOrder As String = GetLookupListSortOrder()
        If _sqlSortOrder = "" Then
            _sqlSortOrder = "order by SchoolID"
        End If
        ' The filter can use the SchoolID index. The default sort by SchoolID adds no ordering
        ' here, since every returned row has the same SchoolID.
        _sqlPredicate = LookupSQL(UseMasterDatabase) & " where SchoolID = '{0}' and " & _tableName & ".RecordDeleted=0 " & _sqlSortOrder
        'create the sqlite command
        Using sqlite As New SqliteCommand(String.Format(_sqlPredicate, SchoolID), LocalDatabase.LocalDatabaseConnection)
            'process sql
            Try
                sqlite.CommandType = CommandType.Text
                Using sdr = Await sqlite.ExecuteReaderAsync()
                    While sdr.Read
                        _result.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return _result
            Catch ex As Exception
                _result.Success = False
                _result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                _result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlite)
                Return _result
            End Try
        End Using
    End Function
End Class
