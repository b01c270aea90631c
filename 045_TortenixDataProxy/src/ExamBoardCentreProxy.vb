' Keeps a local SQLite copy of exam board centre records in step with a remote service, and
' answers lookups from that copy. Remote calls go through the inherited list, get and update
' helpers, using routes under "ExamBoardCentre". Every local-database method first calls
' ValidateLocalTable, which creates or rebuilds the table when its recorded version differs. Sync
' writes then upsert or delete rows by their GUID key. Lookups read only rows whose RecordDeleted
' flag is 0. Each method can target either the normal table or its "Master" twin, chosen by a
' boolean that appends "Master" to the table name.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Public Class ExamBoardCentreProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        'Supply a blank constructor so it can be called by reflection if needed
    End Sub
    ''' <summary>
    ''' Stores the key in the inherited APIKey member, so later service calls from this instance use
    ''' it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Makes sure the local table exists at the version this code expects, dropping and recreating
    ''' it when it does not. ReplyObject comes back True when the table was already valid and False
    ''' when it was just built, so callers know the local copy is empty. Each table name is checked
    ''' once and then cached in LocalDatabase.ValidatedObjectList.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim lvReply = New ServerObjectReplyContext(Of Boolean)
        ' Assume the table is valid; only the rebuild path below flips this to False.
        lvReply.ReplyObject = True
        Dim lvTableName = "tblExamBoardCentre"
        ' With UseMasterDatabase the name becomes "tblExamBoardCentreMaster", so the two tables
        ' are validated and cached separately.
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        ' Skips every database round trip once this name is in the validated list, so a schema
        ' change to an already listed table is not picked up until that list is cleared.
        If Not LocalDatabase.ValidatedObjectList.Contains(lvTableName) Then
            ' The schema version this code writes; raising it forces every existing local table to
            ' be dropped and rebuilt on next validation.
            Dim lvVersionNo = 1
            Dim lvVersionReply = LocalDatabase.GetLocalObjectVersionNo(lvTableName)
            If Not lvVersionReply.Success Then
                Return lvVersionReply.AsServerObjectReplyContext(False)
            End If
            Dim lvTableReply = LocalDatabase.TableExists(lvTableName)
            If Not lvTableReply.Success Then
                Return lvTableReply
            End If
            ' Rebuilds when the stored version is not 1 or the table is missing, e.g. stored
            ' version 0 with the table present leads to drop, create, index, then set VersionNo to
            ' 1.
            If lvVersionReply.ReplyObject <> lvVersionNo OrElse Not lvTableReply.ReplyObject Then
                ' The table is dropped only when it exists, because a DROP of a missing table
                ' would fail and abort validation.
                If lvTableReply.ReplyObject Then
                    Dim lvDropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & lvTableName & "")
                    If Not lvDropReply.Success Then
                        lvReply.Success = False
                        lvReply.ErrorContext = lvDropReply.ErrorContext
                        Return lvReply
                    End If
                End If
                ' Keys are stored as text GUID strings, and the other methods always bind
                ' Guid.ToString, so key comparisons match. RecordDeleted marks soft deletes, and
                ' the two datetime columns stay nullable because sync writes DBNull into
                ' ModifiedDateTime.
                Dim lvSB = New Text.StringBuilder
                lvSB.AppendLine("CREATE TABLE " & lvTableName & "(")
                lvSB.AppendLine("  [ExamBoardCentre] [text]  Not NULL Primary Key, ")
                lvSB.AppendLine("  [ExamBoardCentreDsc] [nvarchar]  Not NULL, ")
                lvSB.AppendLine("  [ExamBoard] [text]  Not NULL, ")
                lvSB.AppendLine("  [Archive] [bit]  Not NULL, ")
                lvSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                lvSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                lvSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim lvCreateReply = LocalDatabase.ExecuteLocalSQL(lvSB.ToString())
                If Not lvCreateReply.Success Then
                    lvReply.Success = False
                    lvReply.ErrorContext = lvCreateReply.ErrorContext
                    Return lvReply
                End If

                ' Index on ExamBoard for the by-exam-board lookup, which filters on that column.
                lvSB = New Text.StringBuilder
                lvSB.AppendLine("CREATE INDEX " & lvTableName & "_ExamBoard On " & lvTableName & " (ExamBoard)")
                lvCreateReply = LocalDatabase.ExecuteLocalSQL(lvSB.ToString())
                If Not lvCreateReply.Success Then
                    lvReply.Success = False
                    lvReply.ErrorContext = lvCreateReply.ErrorContext
                    Return lvReply
                End If

                ' A version of -1 is treated as meaning tblSyncTables has no row for this table
                ' yet, so one is inserted; any other value means the row exists and is updated.
                If lvVersionReply.ReplyObject = -1 Then
                    lvCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & lvTableName & "'," & lvVersionNo & ")")
                    If Not lvCreateReply.Success Then
                        lvReply.Success = False
                        lvReply.ErrorContext = lvCreateReply.ErrorContext
                        Return lvReply
                    End If
                Else
                    lvCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & lvVersionNo & " where TableName = '" & lvTableName & "'")
                    If Not lvCreateReply.Success Then
                        lvReply.Success = False
                        lvReply.ErrorContext = lvCreateReply.ErrorContext
                        Return lvReply
                    End If
                End If
                ' Tells callers the table was freshly created, so the data it holds must be
                ' fetched again.
                lvReply.ReplyObject = False
            End If
            ' Reached after a successful check or rebuild, so later calls in this process skip
            ' validation for this name.
            LocalDatabase.ValidatedObjectList.Add(lvTableName)
        End If
        Return lvReply
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model. The text key columns are turned back into Guids with
    ''' Guid.Parse, which throws if a stored value is not a valid GUID string. Only the four lookup
    ''' columns are read, so the sync timestamps and the deleted flag are ignored here.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamBoardCentreModel
        Dim lvLK = New LKExamBoardCentreModel With {
                .ExamBoardCentre = Guid.Parse(sdr("ExamBoardCentre")),
                .ExamBoardCentreDsc = sdr("ExamBoardCentreDsc"),
                .ExamBoard = Guid.Parse(sdr("ExamBoard")),
                .Archive = sdr("Archive")
                }
        Return lvLK
    End Function
    ''' <summary>
    ''' Base select over the whole table, with no WHERE clause; the lookup methods append their own
    ''' filters and ordering to this string.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        Return "Select * from " & lvTableName & ""

    End Function
#Region " Web Service Methods"

    Public Async Function GetExamBoardCentreListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardCentreModel))
        ' Query string for the service, e.g. True, 0, 50 gives
        ' "IncludeArchive=True&Offset=0&Take=50", which pages through results Take at a time from
        ' Offset.
        Dim lvParams = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        'The routeAction would be given a pre-agreed name with the service layer such
        'This is a ExamBoardCentreProxy API so we would have an action named 'GetExamBoardCentreListAsync'
        Return Await GetListAsync(Of ExamBoardCentreModel)("ExamBoardCentre/GetExamBoardCentreListAsync", lvParams, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Fetches one record by key through the inherited GetAsync, passing the Guid in its default
    ''' string form as the ExamBoardCentre parameter.
    ''' </summary>
    Public Async Function GetExamBoardCentreAsync(ExamBoardCentre As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamBoardCentreModel))
        Dim lvParams = String.Format("ExamBoardCentre={0}", ExamBoardCentre)
        Return Await GetAsync(Of ExamBoardCentreModel)("ExamBoardCentre", lvParams, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same route style as the list call, but filtered on the parent exam board key instead of
    ''' paged.
    ''' </summary>
    Public Async Function GetExamBoardCentreByExamBoardAsync(ExamBoard As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardCentreModel))
        Dim lvParams = String.Format("ExamBoard={0}", ExamBoard)
        Return Await GetListAsync(Of ExamBoardCentreModel)("ExamBoardCentre/GetExamBoardCentreByExamBoardAsync", lvParams, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateExamBoardCentreAsync(ExamBoardCentreModel As ExamBoardCentreModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'Update a single record passing the ExamBoardCentreModel
        Dim lvReply = Await UpdateAsync("ExamBoardCentre", ExamBoardCentreModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is cleared only after the service accepts the update, so a failed call
        ' leaves the model still marked as changed and able to be sent again.
        If lvReply.Success Then
            ExamBoardCentreModel.AcceptAllChanges()
        End If
        Return lvReply
    End Function

    ''' <summary>
    ''' Sends only the changed members of the list in a single call. An empty input list returns a
    ''' new reply without contacting the service.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreListAsync(ExamBoardCentreModels As List(Of ExamBoardCentreModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        'Update a list of ExamBoardCentreModel in one call and one transaction
        If ExamBoardCentreModels.Count > 0 Then
            ' Filters to records that are added, modified or deleted, so unchanged items are not
            ' sent; if none have changed, an empty list is still sent.
            Dim lvChanges = (From m In ExamBoardCentreModels Where m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim lvReply = Await UpdateListAsync("ExamBoardCentre", lvChanges, UseMaster).ConfigureAwait(False)
            ' As with the single update, changes are accepted only on success, and only for the
            ' records that were actually sent.
            If lvReply.Success Then
                For Each c In lvChanges
                    c.AcceptAllChanges()
                Next
            End If
            Return lvReply
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region " Local Database Methods"

    ''' <summary>
    ''' Validates the local table first, then hands its ReplyObject to the inherited GetToSyncAsync,
    ''' so a table that was just rebuilt (False) is reported as such to the sync logic along with
    ''' the date and paging values.
    ''' </summary>
    Public Async Function GetExamBoardCentreToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncExamBoardCentreModel))
        'Validate table
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        If lvValidateReply.Success Then
            Return Await GetToSyncAsync(Of syncExamBoardCentreModel)("ExamBoardCentre", lvValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim lvReply = New ServerLKModelListReplyContext(Of syncExamBoardCentreModel)
            ' A validation failure is copied into a reply of the list type this method returns,
            ' since the Boolean reply cannot be returned directly.
            lvReply.SetError(lvValidateReply.ErrorContext, "")
            Return lvReply
        End If

    End Function

    ''' <summary>
    ''' Wraps the single record in a one-item list so single and bulk sync writes share the same
    ''' upsert code.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreToSyncAsync(RecordInSync As Boolean, syncExamBoardCentreModel As syncExamBoardCentreModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateExamBoardCentreListToSyncAsync(RecordInSync, New List(Of syncExamBoardCentreModel) From {syncExamBoardCentreModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each record into the local table, one at a time. The same three prepared commands
    ''' (select, update, insert) are reused for every item, with their parameters cleared and
    ''' rebound each time. RecordInSync decides whether the row is stamped as freshly synced or as
    ''' locally modified. Nothing here wraps the loop in a transaction, so items written before a
    ''' failure stay written.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreListToSyncAsync(RecordInSync As Boolean, syncExamBoardCentreModels As List(Of syncExamBoardCentreModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReply.Success Then
            Return lvValidateReply.ToServerReplyContext
        End If
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        ' Existence probe by key; any returned row means the record is already present locally.
        Dim lvSelectCMD = New SqliteCommand("Select [ExamBoardCentre] from " & lvTableName & " where ExamBoardCentre = @ExamBoardCentre", LocalDatabase.LocalDatabaseConnection)
        lvSelectCMD.CommandType = CommandType.Text
        Dim lvUpdateCMD = New SqliteCommand("Update " & lvTableName & " Set [ExamBoardCentre] = @ExamBoardCentre,[ExamBoardCentreDsc] = @ExamBoardCentreDsc,[ExamBoard] = @ExamBoard,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoardCentre]= @ExamBoardCentre", LocalDatabase.LocalDatabaseConnection)
        lvUpdateCMD.CommandType = CommandType.Text
        Dim lvInsertCMD = New SqliteCommand("Insert into " & lvTableName & "([ExamBoardCentre],[ExamBoardCentreDsc],[ExamBoard],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoardCentre,@ExamBoardCentreDsc,@ExamBoard,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        lvInsertCMD.CommandType = CommandType.Text
        Dim lvReply = New ServerReplyContext
        Try
            For Each lvItem In syncExamBoardCentreModels
                Dim lvNew = False
                ' For a database flagged as new, the existence probe is skipped and every item
                ' goes straight to the insert path.
                If LocalDatabase.IsNewDatabase Then
                    lvNew = False
                Else
                    lvSelectCMD.Parameters.Clear()
                    lvSelectCMD.Parameters.AddWithValue("@ExamBoardCentre", lvItem.ExamBoardCentre.ToString)
                    Try
                        Using lvReader = Await lvSelectCMD.ExecuteReaderAsync
                            ' lvNew is True when the key already exists, which routes the item to
                            ' the UPDATE branch below; the INSERT runs when no row came back.
                            While lvReader.Read
                                lvNew = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A select failure returns at once, and the Finally block still disposes
                        ' all three commands.
                        lvReply.Success = False
                        lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvSelectCMD)
                        Return lvReply
                    End Try

                End If
                If lvNew Then
                    lvUpdateCMD.Parameters.Clear()
                    Try
                        lvUpdateCMD.Parameters.AddWithValue("@ExamBoardCentre", lvItem.ExamBoardCentre.ToString)
                        lvUpdateCMD.Parameters.AddWithValue("@ExamBoardCentreDsc", lvItem.ExamBoardCentreDsc)
                        lvUpdateCMD.Parameters.AddWithValue("@ExamBoard", lvItem.ExamBoard.ToString)
                        lvUpdateCMD.Parameters.AddWithValue("@Archive", lvItem.Archive)
                        ' A record that came from the server is marked in sync: ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. Otherwise the row is
                        ' stamped as modified now and keeps the item's own last sync time. Times
                        ' are stored to the minute, so a time of 14:05:59 becomes 14:05.
                        If RecordInSync Then
                            lvUpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            lvUpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            lvUpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            lvUpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", lvItem.LastSyncDateTime))
                        End If
                        ' The affected row count is not checked, so an update that matches nothing
                        ' is not treated as an error. The UPDATE also leaves RecordDeleted as it
                        ' was, so a soft-deleted row stays flagged.
                        Dim co = Await lvUpdateCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvReply.Success = False
                        lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvUpdateCMD)
                        Return lvReply
                    End Try
                Else
                    Try
                        lvInsertCMD.Parameters.Clear()
                        lvInsertCMD.Parameters.AddWithValue("@ExamBoardCentre", lvItem.ExamBoardCentre.ToString)
                        lvInsertCMD.Parameters.AddWithValue("@ExamBoardCentreDsc", lvItem.ExamBoardCentreDsc)
                        lvInsertCMD.Parameters.AddWithValue("@ExamBoard", lvItem.ExamBoard.ToString)
                        lvInsertCMD.Parameters.AddWithValue("@Archive", lvItem.Archive)
                        If RecordInSync Then
                            lvInsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            lvInsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            lvInsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            lvInsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", lvItem.LastSyncDateTime))
                        End If
                        ' New rows always start with RecordDeleted = 0, set literally in the
                        ' INSERT text.
                        Dim co = Await lvInsertCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lvReply.Success = False
                        lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvInsertCMD)
                        ' An insert failure leaves the loop rather than returning, so control
                        ' reaches the Finally block and the reply carrying the error is returned
                        ' at the end.
                        Exit For
                    End Try

                End If
            Next
        Catch ex As Exception
            lvReply.Success = False
            lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ' Errors outside the per-command handlers are tagged with the connection string
            ' instead of a command dump.
            lvReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop, so the prepared
            ' commands are always released.
            lvSelectCMD.Dispose()
            lvUpdateCMD.Dispose()
            lvInsertCMD.Dispose()
        End Try
        Return lvReply
    End Function

    ''' <summary>
    ''' Removes one record locally. When the deletion came from a synced source (RecordInSync) the
    ''' row is physically deleted; otherwise it is only flagged RecordDeleted = 1, which hides it
    ''' from every lookup while keeping it in the table. A key that matches no row is not reported
    ''' as an error.
    ''' </summary>
    Public Async Function DeleteExamBoardCentreToSyncAsync(RecordInSync As Boolean, ExamBoardCentre As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReply.Success Then
            Return lvValidateReply.ToServerReplyContext
        End If
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        Dim lvReply = New ServerReplyContext
        If RecordInSync Then
            Dim lvCMD = New SqliteCommand("Delete from " & lvTableName & " where [ExamBoardCentre] = @ExamBoardCentre", LocalDatabase.LocalDatabaseConnection)
            Using lvCMD
                lvCMD.CommandType = CommandType.Text
                Try
                    'Add Parameters
                    lvCMD.Parameters.AddWithValue("@ExamBoardCentre", ExamBoardCentre.ToString)
                    Dim co = Await lvCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    lvReply.Success = False
                    lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCMD)
                End Try
            End Using
        Else
            Dim lvCMD = New SqliteCommand("Update " & lvTableName & " Set RecordDeleted = 1 where [ExamBoardCentre] = @ExamBoardCentre", LocalDatabase.LocalDatabaseConnection)
            Using lvCMD
                lvCMD.CommandType = CommandType.Text
                Try
                    'Add Parameters
                    lvCMD.Parameters.AddWithValue("@ExamBoardCentre", ExamBoardCentre.ToString)
                    Dim co = Await lvCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    lvReply.Success = False
                    lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCMD)
                End Try
            End Using
        End If
        Return lvReply
    End Function

    ''' <summary>
    ''' Bulk form of the single delete, matching all keys in one IN clause instead of one statement
    ''' per key.
    ''' </summary>
    Public Async Function DeleteExamBoardCentreListToSyncAsync(RecordInSync As Boolean, syncExamBoardCentreGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReply.Success Then
            Return lvValidateReply.ToServerReplyContext
        End If
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"

        End If
        ' Builds a quoted, comma-separated key list, e.g. two Guids give 'g1','g2'. Each value
        ' uses Guid.ToString, matching how keys are stored. An empty input list yields "In ()".
        Dim lvGUIDs As String = ""
        For Each lvItem In syncExamBoardCentreGuids
            If lvGUIDs <> "" Then
                lvGUIDs += ","
            End If
            lvGUIDs += "'" & lvItem.ToString & "'"
        Next
        Dim lvReply = New ServerReplyContext
        ' Same hard-delete versus soft-delete choice as the single-key method.
        If RecordInSync Then
            Dim lvCMD = New SqliteCommand("Delete from " & lvTableName & " where [ExamBoardCentre] In (" & lvGUIDs & ")", LocalDatabase.LocalDatabaseConnection)
            Using lvCMD
                lvCMD.CommandType = CommandType.Text
                Try
                    Dim co = Await lvCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    lvReply.Success = False
                    lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCMD)
                End Try
            End Using
        Else
            Dim lvCMD = New SqliteCommand("Update " & lvTableName & " Set RecordDeleted = 1 where [ExamBoardCentre] In (" & lvGUIDs & ")", LocalDatabase.LocalDatabaseConnection)
            Using lvCMD
                lvCMD.CommandType = CommandType.Text
                Try
                    Dim co = Await lvCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    lvReply.Success = False
                    lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lvCMD)
                End Try
            End Using
        End If
        Return lvReply
    End Function


#End Region
#Region " Server Side Methods"
    ''' <summary>
    ''' Returns non-deleted lookup rows, optionally narrowed by a caller-supplied SQL condition. The
    ''' order comes from GetLookupListSortOrder, falling back to the description column when that
    ''' returns an empty string.
    ''' </summary>
    Public Async Function ExamBoardCentreLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardCentreModel))
        Dim lvReply = New ServerLKModelListReplyContext(Of LKExamBoardCentreModel)
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        ' The table name is built before validation is checked because it also qualifies the
        ' column names in the sort and filter text.
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        If lvValidateReply.Success Then
            Dim lvSQL As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & lvTableName & ".ExamBoardCentreDsc"
            End If
            lvSQL = LookupSQL(UseMasterDatabase)
            ' With no predicate the SQL reads "Select * from tblExamBoardCentre where
            ' tblExamBoardCentre.RecordDeleted = 0 order by
            ' tblExamBoardCentre.ExamBoardCentreDsc".
            If Predicate = "" Then
                lvSQL += " where " & lvTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate text is inserted into the SQL as given, wrapped in parentheses so
                ' an OR inside it cannot bypass the RecordDeleted filter.
                lvSQL += " where (" & Predicate & ") and " & lvTableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Dim cmd = New SqliteCommand(lvSQL, LocalDatabase.LocalDatabaseConnection)
            Using cmd
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync
                        While rdr.Read
                            lvReply.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using
                    Return lvReply
                Catch ex As Exception
                    lvReply.Success = False
                    lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return lvReply
                End Try
            End Using
        Else
            lvReply.Success = False
            lvReply.ErrorContext = lvValidateReply.ErrorContext
            Return lvReply
        End If
    End Function
    ''' <summary>
    ''' Fetches a single non-deleted lookup row by key. If no row matches, the reply is still
    ''' returned with Model left unset, so callers must check Model as well as Success.
    ''' </summary>
    Public Async Function ExamBoardCentreLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKExamBoardCentreModel))
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReply.Success Then
            Return New ServerLKModelReplyContext(Of LKExamBoardCentreModel) With {.Success = False, .ErrorContext = lvValidateReply.ErrorContext}
        End If
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        Dim lvReply = New ServerLKModelReplyContext(Of LKExamBoardCentreModel)
        ' Built with String.Format placing the Guid's string form into {0}; the key is the primary
        ' key, so at most one row can match.
        Dim cmd = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ExamBoardCentre = '{0}' and " & lvTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                Using rdr = Await cmd.ExecuteReaderAsync
                    ' The loop keeps the last row read, which is the only one given the
                    ' primary-key filter.
                    While rdr.Read
                        lvReply.Model = ReadLookup(rdr)
                    End While
                End Using
                Return lvReply
            Catch ex As Exception
                lvReply.Success = False
                lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return lvReply
            End Try

        End Using
    End Function

    ''' <summary>
    ''' Lists non-deleted lookup rows for one exam board, using the ExamBoard index. Unlike the
    ''' other lookups it returns a ServerModelListReplyContext rather than an LK list reply.
    ''' </summary>
    Public Async Function ExamBoardCentreLookupByExamBoardAsync(ExamBoard As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamBoardCentreModel))
        Dim lvReply = New ServerModelListReplyContext(Of LKExamBoardCentreModel)
        Dim lvValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReply.Success Then
            lvReply.Success = False
            lvReply.ErrorContext = lvValidateReply.ErrorContext
            Return lvReply
        End If
        Dim lvTableName = "tblExamBoardCentre"
        If UseMasterDatabase Then
            lvTableName += "Master"
        End If
        Dim lvSQL As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            ' This default sort names the column without the table prefix, unlike the general
            ' lookup.
            SortOrder = "order by ExamBoardCentreDsc"
        End If
        lvSQL = LookupSQL(UseMasterDatabase)
        ' {0} is left as a placeholder here and filled with the exam board Guid by the
        ' String.Format on the next line.
        lvSQL += " where ExamBoard = '{0}' and " & lvTableName & ".RecordDeleted=0 " & SortOrder
        Dim cmd = New SqliteCommand(String.Format(lvSQL, ExamBoard), LocalDatabase.LocalDatabaseConnection)
        Using cmd
            Try
                cmd.CommandType = CommandType.Text
                Using rdr = Await cmd.ExecuteReaderAsync
                    While rdr.Read
                        lvReply.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
                Return lvReply
            Catch ex As Exception
                lvReply.Success = False
                lvReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                lvReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return lvReply
            End Try
        End Using
    End Function
#End Region
End Class
