' Gives client code two ways to reach exam session grade records. Remote reads and writes go
' through helpers inherited from TortenixBaseProxy, using a route and a query string. A local
' SQLite table, tblExamSessionGrade or tblExamSessionGradeMaster when the master flag is set,
' holds copies of the records for sync and lookups. Every local method first calls
' ValidateLocalTable, which builds or rebuilds that table when its recorded version differs and
' caches the validated name in the shared LocalDatabase.ValidatedObjectList. Sync data enters
' through the upsert and delete methods, and lookup queries extend LookupSQL, hide soft-deleted
' rows and map rows through ReadLookup.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix.Core

''' <summary>
''' Declares no fields of its own, so the API key, the local connection and the validation cache it
''' relies on all live in TortenixBaseProxy and LocalDatabase. Each method either forwards to an
''' inherited helper or runs SQL on LocalDatabase.LocalDatabaseConnection.
''' </summary>
Public Class ExamSessionGradeProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Does not assign APIKey, so it keeps whatever value the base class gives it.
    ''' </summary>
    Public Sub New()
        'Default Blank Constructor
    End Sub

    ''' <summary>
    ''' The parameter shares its name with the inherited property, so Me is what makes the
    ''' assignment target the property rather than the argument.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        'Create Sub which takes an APIKey and sets APIKey to the supplied value.
        'This is to be used for API Modules other than the main UserAccount Module.
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject comes back True when the table was already valid or already cached, and False
    ''' when it was just dropped and recreated. Any failed step returns at once with Success = False
    ''' and does not cache the name, so the next call runs every check again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Procedure : ValidateLocalTable
        ' Purpose   : Ensures the local table is present and correct and returns it's version.
        '             If the table is missing or damaged it will recreate it.
        '             ValidateLocalTable must be called by all local function before use.
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Both variants use one schema. The suffix gives tblExamSessionGradeMaster, and each full
        ' name is validated and cached on its own.
        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        ' Once a name is in the shared list, later calls skip every database check and return the
        ' initial True straight away.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            'Object not yet validated therefore needs validating.

            Dim lVersion As Integer = 1
            ' The stored version number for this table comes back here. A value of -1 is the case
            ' where the code below inserts a new tblSyncTables row instead of updating one.
            Dim VersionContext As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If VersionContext.Success = False Then
                ' A failed version lookup is passed on as a Boolean reply built from the Integer
                ' one, so its error reaches the caller.
                ReplyContext = VersionContext.asServerObjectReplyContext(False)
                Return ReplyContext
            End If

            Dim ExistsContext As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If ExistsContext.Success = False Then
                Return ExistsContext
            End If

            ' Rebuilds when the stored version differs from lVersion or the table is missing. For
            ' example, stored 1 with the table present changes nothing. Stored 0, or a missing
            ' table whatever the stored number, leads to a drop if present, then the create, both
            ' indexes and version 1 recorded.
            If VersionContext.ReplyObject <> lVersion OrElse ExistsContext.ReplyObject = False Then
                If ExistsContext.ReplyObject = True Then
                    ' Dropping discards every local row of this table, so any schema version
                    ' change empties the local copy.
                    Dim Context As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Context.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = Context.ErrorContext
                        Return ReplyContext
                    End If
                End If

                ' SQLite accepts money, bit and the other bracketed type names as declared types
                ' and applies its affinity rules to them. The text primary key holds the Guid in
                ' string form.
                Dim lSQLBuilder As StringBuilder = New StringBuilder
                lSQLBuilder.AppendLine("CREATE TABLE " & TableName & "(")
                lSQLBuilder.AppendLine("  [ExamSessionGrade] [text]  Not NULL Primary Key, ")
                lSQLBuilder.AppendLine("  [ExamSession] [text]  Not NULL, ")
                lSQLBuilder.AppendLine("  [ExamBoardGrade] [text]  Not NULL, ")
                lSQLBuilder.AppendLine("  [Cost] [money]  Not NULL, ")
                lSQLBuilder.AppendLine("  [OfferAccompanist] [bit]  Not NULL, ")
                lSQLBuilder.AppendLine("  [AccompanistCost] [money]  Not NULL, ")
                ' RecordDeleted marks soft deletes. Every lookup filters on RecordDeleted = 0, and
                ' the sync insert always writes 0.
                lSQLBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' Both time columns are nullable because the sync path writes a null
                ' ModifiedDateTime when a record is marked in sync.
                lSQLBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                lSQLBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim CreateContext As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(lSQLBuilder.ToString)
                If CreateContext.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateContext.ErrorContext
                    Return ReplyContext
                End If
                lSQLBuilder = New StringBuilder
                ' These indexes cover the two Guid columns filtered on by the ByExamSession and
                ' ByExamBoardGrade lookups; ExamSession is also the default sort column.
                lSQLBuilder.AppendLine("CREATE INDEX " & TableName & "_ExamSession On " & TableName & " (ExamSession)")
                CreateContext = LocalDatabase.ExecuteLocalSQL(lSQLBuilder.ToString)
                If CreateContext.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateContext.ErrorContext
                    Return ReplyContext
                End If

                lSQLBuilder = New StringBuilder
                lSQLBuilder.AppendLine("CREATE INDEX " & TableName & "_ExamBoardGrade On " & TableName & " (ExamBoardGrade)")
                CreateContext = LocalDatabase.ExecuteLocalSQL(lSQLBuilder.ToString)
                If CreateContext.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateContext.ErrorContext
                    Return ReplyContext
                End If

                ' A -1 result inserts a row registering the table at version 1; any other result
                ' overwrites the stored number with 1. The literal 1 in both statements has to
                ' match lVersion, or the next validation after a cache reset would rebuild the
                ' table again.
                If VersionContext.ReplyObject = -1 Then
                    CreateContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If CreateContext.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateContext.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    CreateContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If CreateContext.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateContext.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' False signals that the table was just created and so holds no rows.
                ' GetExamSessionGradeToSyncAsync passes this flag on to GetToSyncAsync.
                ReplyContext.ReplyObject = False
            End If

            ' Reached only when every step succeeded, or when no rebuild was needed.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Reads columns by name, so it depends on the Select * from LookupSQL returning them.
    ''' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not read into the lookup model.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKExamSessionGradeModel
        ' Procedure : ReadLookup
        ' Purpose   : Populates a LKExamSessionGradeModel from the data reader.
        Dim Model As LKExamSessionGradeModel
        ' The three key columns are stored as text and parsed back. Guid.Parse throws
        ' FormatException on text that is not a Guid, and CStr fails on a null value, which the
        ' NOT NULL columns keep out.
        Model = New LKExamSessionGradeModel With
            {.ExamSessionGrade = Guid.Parse(CStr(sdr("ExamSessionGrade"))),
             .ExamSession = Guid.Parse(CStr(sdr("ExamSession"))),
             .ExamBoardGrade = Guid.Parse(CStr(sdr("ExamBoardGrade"))),
             .Cost = CDec(sdr("Cost")),
             .OfferAccompanist = CBool(sdr("OfferAccompanist")),
             .AccompanistCost = CDec(sdr("AccompanistCost"))}
        Return Model
    End Function

    ''' <summary>
    ''' Returns only the select with no where or order by. Every caller appends its own clauses and
    ''' qualifies RecordDeleted with the same table name, so both must use the same master flag.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        'Procedure : LookupSQL
        'Purpose   : Returns the Base Sql for returning a lookup list
        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Runs no local query. The paging values are sent as query string text: IncludeArchive False,
    ''' Offset 40 and Take 20 give IncludeArchive=False&amp;Offset=40&amp;Take=20.
    ''' </summary>
    Public Async Function GetExamSessionGradeListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
        'Procedure : GetExamSessionGradeListAsync
        'Purpose   : Returns a list of ExamSessionGrade defined by Offset and Take
        Dim ReplyContext As ServerModelListReplyContext(Of ExamSessionGradeModel)

        Dim ParameterString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) means the code after the await does not go back to the caller's
        ' synchronization context. The same pattern is used by every remote call below.
        ReplyContext = Await GetListAsync(Of ExamSessionGradeModel)("ExamSessionGrade/GetExamSessionGradeListAsync", ParameterString, UseMaster).ConfigureAwait(False)

        Return ReplyContext

    End Function

    Public Async Function GetExamSessionGradeAsync(ByVal ExamSessionGrade As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamSessionGradeModel))
        'Procedure : GetExamSessionGradeAsync
        'Purpose   : Returns the ExamSessionGrade record
        Dim ReplyContext As ServerModelReplyContext(Of ExamSessionGradeModel)

        ' The Guid is written in its default hyphenated form as the single query value.
        Dim ParameterString As String = String.Format("ExamSessionGrade={0}", ExamSessionGrade)
        ' The route is only the controller name, while the list calls add an action name after a
        ' slash.
        ReplyContext = Await GetAsync(Of ExamSessionGradeModel)("ExamSessionGrade", ParameterString, UseMaster).ConfigureAwait(False)

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Filters on the ExamSession Guid remotely; the local copy is not used.
    ''' </summary>
    Public Async Function GetExamSessionGradeByExamSessionAsync(ByVal ExamSession As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
        'Procedure : GetExamSessionGradeByExamSessionAsync
        'Purpose   : Returns a list of ExamSessionGrade records for the ExamSession
        Dim ReplyContext As ServerModelListReplyContext(Of ExamSessionGradeModel)

        Dim ParameterString As String = String.Format("ExamSession={0}", ExamSession)
        ' The route ends with the action name, so renaming this method's server action means
        ' changing this string.
        ReplyContext = Await GetListAsync(Of ExamSessionGradeModel)("ExamSessionGrade/GetExamSessionGradeByExamSessionAsync", ParameterString, UseMaster).ConfigureAwait(False)

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Same remote pattern as the ExamSession query, keyed on ExamBoardGrade instead.
    ''' </summary>
    Public Async Function GetExamSessionGradeByExamBoardGradeAsync(ByVal ExamBoardGrade As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionGradeModel))
        'Procedure : GetExamSessionGradeByExamBoardGradeAsync
        'Purpose   : Returns a list of ExamSessionGrade records for the ExamBoardGrade
        Dim ReplyContext As ServerModelListReplyContext(Of ExamSessionGradeModel)

        Dim ParameterString As String = String.Format("ExamBoardGrade={0}", ExamBoardGrade)
        ReplyContext = Await GetListAsync(Of ExamSessionGradeModel)("ExamSessionGrade/GetExamSessionGradeByExamBoardGradeAsync", ParameterString, UseMaster).ConfigureAwait(False)

        Return ReplyContext

    End Function

    Public Async Function UpdateExamSessionGradeAsync(ByVal ExamSessionGradeModel As ExamSessionGradeModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'Procedure : UpdateExamSessionGradeAsync
        'Purpose   : Updates the ExamSessionGradeModel
        Dim ReplyContext As ServerReplyContext
        ' The whole model is sent to the inherited UpdateAsync helper.
        ReplyContext = Await UpdateAsync(Of ExamSessionGradeModel)("ExamSessionGrade", ExamSessionGradeModel, UseMaster).ConfigureAwait(False)
        If ReplyContext.Success Then
            ' Runs only after the server call succeeds, so a failed update keeps the model's
            ' change state and the same model can be sent again.
            ExamSessionGradeModel.AcceptAllChanges()
        End If
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Sends a batch and resets change tracking only when the batch as a whole succeeds.
    ''' </summary>
    Public Async Function UpdateExamSessionGradeListAsync(ByVal ExamSessionGradeModels As List(Of ExamSessionGradeModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'Procedure : UpdateExamSessionGradeListAsync
        'Purpose   : Updates the list of ExamSessionGrade Models
        Dim ReplyContext As ServerReplyContext
        ' An empty input list returns a new reply context without calling the server.
        If ExamSessionGradeModels.Count > 0 Then
            ' Only models flagged as added, modified or deleted are sent. A non-empty list with
            ' none of these flags still calls UpdateListAsync, passing it an empty list.
            Dim UpdateList As List(Of ExamSessionGradeModel) = ExamSessionGradeModels.Where(Function(m As ExamSessionGradeModel) m.IsAddedOrModified Or m.IsDeleted).ToList
            ReplyContext = Await UpdateListAsync(Of ExamSessionGradeModel)("ExamSessionGrade", UpdateList, UseMaster).ConfigureAwait(False)
            If ReplyContext.Success Then
                ' Only the models that were sent are reset. Unchanged models in the input are left
                ' as they were.
                For Each Model As ExamSessionGradeModel In UpdateList
                    Model.AcceptAllChanges()
                Next
            End If
        Else
            ReplyContext = New ServerReplyContext
        End If
        Return ReplyContext

    End Function

    ''' <summary>
    ''' Fetches changed records after LastSyncDateTime in pages of Offset and Take, but only after
    ''' the local table has been validated.
    ''' </summary>
    Public Async Function GetExamSessionGradeToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncExamSessionGradeModel))
        'Procedure : GetExamSessionGradeToSyncAsync
        ' Purpose   : Returns a list of ExamSessionGradeModels changed after the LastSync DateTime
        Dim ReplyContext As ServerLKModelListReplyContext(Of syncExamSessionGradeModel)
        ' Validation must succeed first so the local table exists before sync data is requested
        ' for it.
        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VersionContext.Success Then
            ' The validation Boolean, False right after a rebuild, is handed to GetToSyncAsync
            ' together with the cutoff time and paging values.
            ReplyContext = Await GetToSyncAsync(Of syncExamSessionGradeModel)("ExamSessionGrade", VersionContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ReplyContext = New ServerLKModelListReplyContext(Of syncExamSessionGradeModel)
            ' A fresh list context carries the validation error, and no fetch is attempted.
            ReplyContext.SetError(VersionContext.ErrorContext, "")
        End If
        Return ReplyContext
    End Function

    Public Async Function UpdateExamSessionGradeToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamSessionGradeModel As syncExamSessionGradeModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Procedure : UpdateExamSessionGradeToSyncAsync
        'Purpose   : Updates the Model from SyncDatabase to Local database.
        Dim ReplyContext As ServerReplyContext
        Dim lsyncExamSessionGradeList As List(Of syncExamSessionGradeModel)
        lsyncExamSessionGradeList = New List(Of syncExamSessionGradeModel)
        lsyncExamSessionGradeList.Add(syncExamSessionGradeModel)
        ' The single model is wrapped in a one-item list so all insert and update logic lives in
        ' the list method.
        ReplyContext = Await UpdateExamSessionGradeListToSyncAsync(RecordInSync, lsyncExamSessionGradeList, UseMasterDatabase)
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Upserts each sync model into the local table. A select by key chooses between the prepared
    ''' update and insert commands. The three commands are created once, reused with fresh
    ''' parameters for each model, and disposed in Finally.
    ''' </summary>
    Public Async Function UpdateExamSessionGradeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamSessionGradeModels As List(Of syncExamSessionGradeModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Procedure : UpdateExamSessionGradeListToSyncAsync
        'Purpose   : Updates the Model from SyncDatabase to Local database.
        Dim ReplyContext As ServerReplyContext
        ' Validation failure is converted to a plain ServerReplyContext, and nothing is written.
        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VersionContext.Success = False Then
            Return VersionContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase Then
            TableName += "Master"
        End If

        ' Returns at most one row, because ExamSessionGrade is the primary key.
        Dim selCommand As SqliteCommand = New SqliteCommand("Select [ExamSessionGrade] from " & TableName & " where ExamSessionGrade = @ExamSessionGrade", LocalDatabase.LocalDatabaseConnection)
        selCommand.CommandType = CommandType.Text

        ' Rewrites every column except RecordDeleted, so a row already marked deleted stays marked
        ' after an incoming update.
        Dim updCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [ExamSessionGrade] = @ExamSessionGrade" &
                                                                            ",[ExamSession] = @ExamSession" &
                                                                            ",[ExamBoardGrade] = @ExamBoardGrade" &
                                                                            ",[Cost] = @Cost" &
                                                                            ",[OfferAccompanist] = @OfferAccompanist" &
                                                                            ",[AccompanistCost] = @AccompanistCost" &
                                                                            ",[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                                          " Where  [ExamSessionGrade]= @ExamSessionGrade",
                                          LocalDatabase.LocalDatabaseConnection)

        updCommand.CommandType = CommandType.Text

        ' RecordDeleted is written as the literal 0, so every inserted row starts visible to the
        ' lookups.
        Dim insCommand As SqliteCommand = New SqliteCommand("Insert into " & TableName & "(" &
                                                                                    "[ExamSessionGrade]" &
                                                                                    ",[ExamSession]" &
                                                                                    ",[ExamBoardGrade]" &
                                                                                    ",[Cost]" &
                                                                                    ",[OfferAccompanist]" &
                                                                                    ",[AccompanistCost]" &
                                                                                    ",[ModifiedDateTime]" &
                                                                                    ",[LastSyncDateTime]" &
                                                                                    ",[RecordDeleted]" &
                                                                                    ") values (" &
                                                                                     "@ExamSessionGrade" &
                                                                                    ",@ExamSession" &
                                                                                    ",@ExamBoardGrade" &
                                                                                    ",@Cost" &
                                                                                    ",@OfferAccompanist" &
                                                                                    ",@AccompanistCost" &
                                                                                    ",@ModifiedDateTime" &
                                                                                    ",@LastSyncDateTime" &
                                                                                    ",0)",
                                                                            LocalDatabase.LocalDatabaseConnection)
        insCommand.CommandType = CommandType.Text

        ReplyContext = New ServerReplyContext

        Try
            ' Models are processed in list order, and no transaction is opened here. A failure
            ' part way through leaves the earlier models' rows written.
            For Each insertExamSessionGrade As syncExamSessionGradeModel In syncExamSessionGradeModels
                Dim lExists As Boolean = False


                'Uses the [ExamSessionGrade] to check for existance.

                Dim Existsdr As SqliteDataReader
                ' On a database flagged as new, the existence query is skipped and every model
                ' goes to the insert path. Each key may then appear only once in the list, since a
                ' second insert of the same key breaks the primary key.
                If LocalDatabase.IsNewDatabase Then
                    lExists = False
                Else
                    ' The parameters are cleared first because the same command object is reused
                    ' on every pass of the loop.
                    selCommand.Parameters.Clear()
                    selCommand.Parameters.AddWithValue("@ExamSessionGrade", insertExamSessionGrade.ExamSessionGrade.ToString)
                    Try
                        Existsdr = Await selCommand.ExecuteReaderAsync
                        Using Existsdr
                            While Existsdr.Read
                                ' Any returned row marks the record as existing; the loop only
                                ' drains the reader.
                                lExists = True

                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed existence check ends the method at once. Finally still disposes
                        ' all three commands, and the failing select text is attached for
                        ' diagnosis.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selCommand)
                        Return ReplyContext
                    End Try
                End If

                If lExists = True Then
                    updCommand.Parameters.Clear()
                    Try
                        ' The key is bound both as the new value and in the where clause, so the
                        ' update never moves a row to another key.
                        updCommand.Parameters.AddWithValue("@ExamSessionGrade", insertExamSessionGrade.ExamSessionGrade.ToString)
                        updCommand.Parameters.AddWithValue("@ExamSession", insertExamSessionGrade.ExamSession.ToString)
                        updCommand.Parameters.AddWithValue("@ExamBoardGrade", insertExamSessionGrade.ExamBoardGrade.ToString)
                        updCommand.Parameters.AddWithValue("@Cost", insertExamSessionGrade.Cost)
                        updCommand.Parameters.AddWithValue("@OfferAccompanist", insertExamSessionGrade.OfferAccompanist)
                        updCommand.Parameters.AddWithValue("@AccompanistCost", insertExamSessionGrade.AccompanistCost)
                        ' With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime
                        ' is stamped now. With False, ModifiedDateTime is stamped now and the
                        ' model's own LastSyncDateTime is kept.
                        If RecordInSync = True Then
                            updCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as local-time text to the minute: 14:05:59 is
                            ' stored as 14:05, so two stamps within one minute are equal.
                            updCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", insertExamSessionGrade.LastSyncDateTime))
                        End If
                        Await updCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns immediately, in the same way as a failed
                        ' existence check.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCommand)
                        Return ReplyContext
                    End Try

                Else
                    Try
                        insCommand.Parameters.Clear()

                        insCommand.Parameters.AddWithValue("@ExamSessionGrade", insertExamSessionGrade.ExamSessionGrade.ToString)
                        insCommand.Parameters.AddWithValue("@ExamSession", insertExamSessionGrade.ExamSession.ToString)
                        insCommand.Parameters.AddWithValue("@ExamBoardGrade", insertExamSessionGrade.ExamBoardGrade.ToString)
                        insCommand.Parameters.AddWithValue("@Cost", insertExamSessionGrade.Cost)
                        insCommand.Parameters.AddWithValue("@OfferAccompanist", insertExamSessionGrade.OfferAccompanist)
                        insCommand.Parameters.AddWithValue("@AccompanistCost", insertExamSessionGrade.AccompanistCost)
                        ' Uses the same RecordInSync rule for the time columns as the update path,
                        ' so both paths leave a row in the same state.
                        If RecordInSync = True Then
                            insCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            insCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", insertExamSessionGrade.LastSyncDateTime))
                        End If
                        Await insCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insCommand)
                        ' An insert failure leaves the loop with Exit For instead of Return. The
                        ' reply then reaches the Return after Finally, so later models are skipped
                        ' either way.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors outside the inner handlers and reports the connection string rather
            ' than a command, because no single command is at fault.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal happens on every exit path, including the early returns from inside the
            ' loop.
            selCommand.Dispose()
            updCommand.Dispose()
            insCommand.Dispose()
        End Try
        Return ReplyContext
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it stays in the table with
    ''' RecordDeleted = 1, which hides it from every lookup. A key with no matching row changes
    ''' nothing and is not reported as a failure.
    ''' </summary>
    Public Async Function DeleteExamSessionGradeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionGrade As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Procedure : DeleteExamSessionGradeToSyncAsync
        'Purpose   : Deletes ExamSessionGrade from Local Database.
        Dim ReplyContext As ServerReplyContext
        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VersionContext.Success = False Then
            Return VersionContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase Then
            TableName += "Master"
        End If

        ReplyContext = New ServerReplyContext
        If RecordInSync = True Then
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ExamSessionGrade] = @ExamSessionGrade",
                                                        LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    ' The key is bound as its Guid string, matching the text form that the insert
                    ' stored.
                    cmd.Parameters.AddWithValue("@ExamSessionGrade", ExamSessionGrade.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' The soft delete leaves ModifiedDateTime and LastSyncDateTime unchanged.
            Using cmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSessionGrade] = @ExamSessionGrade",
                                                        LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@ExamSessionGrade", ExamSessionGrade.ToString)
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Same RecordInSync rule as the single delete, but one statement covers every key in the list.
    ''' </summary>
    Public Async Function DeleteExamSessionGradeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamSessionGradeGuids As List(Of System.Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Procedure : DeleteExamSessionGradeListToSyncAsync
        'Purpose   : Deletes ExamSessionGrade from Local Database.
        Dim ReplyContext As ServerReplyContext
        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VersionContext.Success = False Then
            Return VersionContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase Then
            TableName += "Master"
        End If

        Dim InSQL As String = ""
        ' Builds a quoted, comma-separated list, so two Guids give 'g1','g2' inside the In clause.
        ' The keys are written into the SQL text, so no parameters are bound.
        For Each ExamSessionGrade As System.Guid In syncExamSessionGradeGuids
            If InSQL <> "" Then
                InSQL += ","
            End If
            InSQL += "'" & ExamSessionGrade.ToString & "'"
        Next

        ReplyContext = New ServerReplyContext
        ' With RecordInSync True the matching rows are deleted; otherwise they are marked
        ' RecordDeleted = 1 in one update.
        If RecordInSync = True Then
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & TableName &
                                                         " where [ExamSessionGrade] In (" & InSQL & ")",
                                                        LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As SqliteCommand = New SqliteCommand("Update " & TableName &
                " Set RecordDeleted = 1 where [ExamSessionGrade] In (" & InSQL & ")",
                                                        LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Predicate is raw SQL text appended to the where clause, so it must be valid SQLite against
    ''' this table and may refer to the table name for the chosen flag.
    ''' </summary>
    Public Async Function ExamSessionGradeLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionGradeModel))
        'Procedure : ExamSessionGradeLookupAsync
        'Purpose   : Returns the list of ExamSessionGrade as a LKExamSessionGradeModel from local database
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKExamSessionGradeModel)

        ' Validation runs before any query. If it fails, the error is copied into the reply below
        ' and no SQL is executed.
        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        If VersionContext.Success Then

            Dim lPredicate As String = ""

            ' A sort order from the base class takes precedence. The fallback sorts by
            ' ExamSession, qualified with the table name.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & TableName & ".ExamSession"
            End If


            lPredicate = LookupSQL(UseMasterDatabase)

            ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
            ' bypass the RecordDeleted filter. For example, Cost > 10 gives Select * from
            ' tblExamSessionGrade where (Cost > 10) and tblExamSessionGrade.RecordDeleted = 0
            ' order by tblExamSessionGrade.ExamSession.
            If Predicate = "" Then
                lPredicate += " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                lPredicate += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Dim lCommand As SqliteCommand = New SqliteCommand(lPredicate, LocalDatabase.LocalDatabaseConnection)
            Using lCommand
                Try
                    lCommand.CommandType = CommandType.Text
                    Dim dr As SqliteDataReader
                    dr = Await lCommand.ExecuteReaderAsync()
                    Using dr
                        ' Rows are added in query order. A ReadLookup exception stops the read and
                        ' returns the rows gathered so far with Success False.
                        While dr.Read
                            ReplyContext.ModelList.Add(ReadLookup(dr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = VersionContext.ErrorContext
        End If

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Reads at most one row, because the key is the primary key. When no row matches, or the row
    ''' is soft-deleted, Model is never assigned and Success is not set to False, so callers must
    ''' check Model to detect a missing record.
    ''' </summary>
    Public Async Function ExamSessionGradeLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKExamSessionGradeModel))
        'Procedure : ExamSessionGradeLookupItemAsync
        'Purpose   : Returns the ExamSessionGrade as a LKExamSessionGradeModel from local database
        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If VersionContext.Success Then
            Dim ServerReplyContext As New ServerLKModelReplyContext(Of LKExamSessionGradeModel)
            Dim TableName As String = "tblExamSessionGrade"
            If UseMasterDatabase = True Then
                TableName += "Master"
            End If

            ' The ID fills the {0} placeholder through String.Format once the select and where
            ' text are joined.
            Dim lCommand As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ExamSessionGrade = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Using lCommand
                Try
                    lCommand.CommandType = CommandType.Text
                    Dim dr As SqliteDataReader
                    dr = Await lCommand.ExecuteReaderAsync()
                    Using dr
                        While dr.Read
                            ServerReplyContext.Model = ReadLookup(dr)
                        End While
                    End Using
                    ' Returning inside the Using blocks still disposes the reader and the command.
                    Return ServerReplyContext
                Catch ex As Exception
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                    Return ServerReplyContext
                End Try
            End Using
        Else
            ' A validation failure returns a new item context that carries only the error.
            Return New ServerLKModelReplyContext(Of LKExamSessionGradeModel) With {.Success = False, .ErrorContext = VersionContext.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Same shape as ExamSessionGradeLookupAsync, but filtered on ExamSession, with an unqualified
    ''' default sort, and returned as a ServerModelListReplyContext.
    ''' </summary>
    Public Async Function ExamSessionGradeLookupByExamSessionAsync(ByVal ExamSession As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionGradeModel))
        'Procedure : ExamSessionGradeLookupByExamSessionAsync
        'Purpose   : Returns the list of ExamSessionGrade as a LKExamSessionGradeModel from local database
        Dim ReplyContext As New ServerModelListReplyContext(Of LKExamSessionGradeModel)

        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        If VersionContext.Success Then
            Dim lPredicate As String = ""

            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by ExamSession"
            End If

            lPredicate = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder stays in the text and is filled below. The SQL becomes Select *
            ' from tblExamSessionGrade where ExamSession = '<guid>' and
            ' tblExamSessionGrade.RecordDeleted=0 order by ExamSession.
            lPredicate += " where ExamSession = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

            Dim lCommand As SqliteCommand = New SqliteCommand(String.Format(lPredicate, ExamSession), LocalDatabase.LocalDatabaseConnection)
            Using lCommand
                Try
                    lCommand.CommandType = CommandType.Text
                    Dim dr As SqliteDataReader
                    dr = Await lCommand.ExecuteReaderAsync()
                    Using dr
                        While dr.Read
                            ' A failure while reading keeps the rows already added and marks the
                            ' reply unsuccessful.
                            ReplyContext.ModelList.Add(ReadLookup(dr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = VersionContext.ErrorContext
        End If

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Filters on ExamBoardGrade, but the default sort is still ExamSession, so the grades for one
    ''' board grade come back grouped by session.
    ''' </summary>
    Public Async Function ExamSessionGradeLookupByExamBoardGradeAsync(ByVal ExamBoardGrade As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionGradeModel))
        'Procedure : ExamSessionGradeLookupByExamBoardGradeAsync
        'Purpose   : Returns the list of ExamSessionGrade as a LKExamSessionGrade from local database for the ExamBoardGrade
        Dim ReplyContext As New ServerModelListReplyContext(Of LKExamSessionGradeModel)

        Dim VersionContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblExamSessionGrade"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        If VersionContext.Success Then
            Dim lPredicate As String = ""

            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by ExamSession"
            End If

            lPredicate = LookupSQL(UseMasterDatabase)
            ' Built in the same way as the ExamSession filter, with the Guid filling {0} through
            ' String.Format on the next statement.
            lPredicate += " where ExamBoardGrade = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

            Dim lCommand As SqliteCommand = New SqliteCommand(String.Format(lPredicate, ExamBoardGrade), LocalDatabase.LocalDatabaseConnection)
            Using lCommand
                Try
                    lCommand.CommandType = CommandType.Text
                    Dim dr As SqliteDataReader
                    dr = Await lCommand.ExecuteReaderAsync()
                    Using dr
                        While dr.Read
                            ' Each row goes through ReadLookup, so the same parse rules and
                            ' exception behaviour apply as in the other lookups.
                            ReplyContext.ModelList.Add(ReadLookup(dr))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = VersionContext.ErrorContext
        End If

        Return ReplyContext
    End Function

End Class
