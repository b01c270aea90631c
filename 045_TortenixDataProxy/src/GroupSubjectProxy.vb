' Keeps a local SQLite table of group-subject link rows in step with a remote service, and reads
' lightweight lookup models back out of it. ValidateLocalTable runs before every local-table
' operation: it rebuilds the table and its GroupID index when the version recorded in
' tblSyncTables differs from the expected one or the table is missing, then caches the table name
' in LocalDatabase.ValidatedObjectList so later calls skip the check. The server methods only
' build a query string or pass models to the inherited GetListAsync, GetAsync, UpdateAsync and
' UpdateListAsync helpers. The sync methods upsert rows, delete them, or flag them deleted, and
' the lookup methods read rows not flagged deleted through ReadLookup. A UseMasterDatabase flag
' switches the local-table methods between tblGroupSubject and tblGroupSubjectMaster.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class GroupSubjectProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(APIKey As String)
        MyBase.New()
        ' The key is stored on the inherited APIKey property; none of the server methods below
        ' take a key of their own.
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Success False means the check failed, with details in ErrorContext. ReplyObject is True when
    ''' the table was already valid or validated earlier, and False when it was just created empty.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim myOR As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        ' Appending "Master" gives tblGroupSubjectMaster, so the two tables are versioned and
        ' validated separately.
        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If
        ' ValidatedObjectList lives on LocalDatabase, so the schema check runs only once per table
        ' name for as long as that list keeps it. On a cache hit ReplyObject stays True.
        If Not LocalDatabase.ValidatedObjectList.Contains(myTableName) Then
            ' Holds the expected schema version. A stored version of 1 with an existing table
            ' means no rebuild. Raising this number forces every existing local table to be
            ' dropped and recreated on its next validation.
            Dim isTableValid As Integer = 1

            ' A stored version of -1 is treated further down as having no row in tblSyncTables,
            ' which decides between insert and update.
            Dim myVersionNo = LocalDatabase.GetLocalObjectVersionNo(myTableName)
            If Not myVersionNo.Success Then
                ' Turns the failed version lookup into a Boolean reply with ReplyObject False,
                ' keeping the error.
                myOR = myVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return myOR
            End If

            Dim tableExists = LocalDatabase.TableExists(myTableName)
            If Not tableExists.Success Then
                ' The TableExists reply is returned as it is, carrying its own error.
                Return tableExists
            End If

            ' Rebuilds when the version is stale or the table is absent. For example, stored
            ' version -1 with no table skips the drop, creates the table, and inserts the version
            ' row.
            If myVersionNo.ReplyObject <> isTableValid OrElse Not tableExists.ReplyObject Then
                If tableExists.ReplyObject Then
                    ' Dropping discards every local row. They are not copied, and come back only
                    ' through a later sync, which the False reply below signals.
                    Dim dResult = LocalDatabase.ExecuteLocalSQL("Drop table " & myTableName & "")
                    If Not dResult.Success Then
                        myOR.Success = False
                        myOR.ErrorContext = dResult.ErrorContext
                        Return myOR
                    End If
                End If

                Dim mySB As New System.Text.StringBuilder
                ' GroupSubject, GroupID and Subject hold GUIDs as text. RecordDeleted is the
                ' soft-delete flag the lookups filter on. The two timestamps may be null.
                mySB.AppendLine("CREATE TABLE " & myTableName & "(")
                mySB.AppendLine("  [GroupSubject] [text]  Not NULL Primary Key, ")
                mySB.AppendLine("  [GroupID] [text]  Not NULL, ")
                mySB.AppendLine("  [Subject] [text]  Not NULL, ")
                mySB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                mySB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                mySB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim cResult = LocalDatabase.ExecuteLocalSQL(mySB.ToString)
                If Not cResult.Success Then
                    myOR.Success = False
                    myOR.ErrorContext = cResult.ErrorContext
                    Return myOR
                End If
                mySB = New System.Text.StringBuilder
                ' Indexes GroupID, the column GroupSubjectLookupByGroupIDAsync filters on and the
                ' lookups sort by default.
                mySB.AppendLine("CREATE INDEX " & myTableName & "_GroupID On " & myTableName & " (GroupID)")
                cResult = LocalDatabase.ExecuteLocalSQL(mySB.ToString)
                If Not cResult.Success Then
                    myOR.Success = False
                    myOR.ErrorContext = cResult.ErrorContext
                    Return myOR
                End If

                ' -1 means the table has no row in tblSyncTables yet, so one is inserted with
                ' version 1. Otherwise the existing row is set to the current version.
                If myVersionNo.ReplyObject = -1 Then
                    cResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & myTableName & "',1)")
                    If Not cResult.Success Then
                        myOR.Success = False
                        myOR.ErrorContext = cResult.ErrorContext
                        Return myOR
                    End If
                Else
                    cResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & isTableValid & " where TableName = '" & myTableName & "'")
                    If Not cResult.Success Then
                        myOR.Success = False
                        myOR.ErrorContext = cResult.ErrorContext
                        Return myOR
                    End If
                End If
                '' Creating a brand new Table so return false so data will be retrieved from server
                myOR.ReplyObject = False
            End If
            ' Only reached after every step succeeded. Each failure returns earlier, so a failed
            ' validation is retried on the next call.
            LocalDatabase.ValidatedObjectList.Add("" & myTableName & "")
        End If

        Return myOR
    End Function

    ''' <summary>
    ''' Guid.Parse throws if a column does not hold GUID text. The lookup callers read inside Try
    ''' blocks that turn this into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGroupSubjectModel
        Dim myModel As New LKGroupSubjectModel With {.GroupSubject = Guid.Parse(sdr("GroupSubject")), .GroupID = Guid.Parse(sdr("GroupID")), .Subject = Guid.Parse(sdr("Subject"))}
        Return myModel
    End Function

    ''' <summary>
    ''' Returns the bare select with no WHERE clause; callers append their own filter and sort
    ''' order.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If
        Return "Select * from " & myTableName & ""
    End Function

#Region "Server Communication"
    Public Async Function GetGroupSubjectListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))
        ' Boolean values format as True or False in the query string.
        Dim parms As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await MyBase.GetListAsync(Of GroupSubjectModel)("GroupSubject/GetGroupSubjectListAsync", parms, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the singular "GroupSubject" route, while the list methods use "GroupSubject/" action
    ''' routes.
    ''' </summary>
    Public Async Function GetGroupSubjectAsync(ByVal GroupSubject As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of GroupSubjectModel))
        Dim parms As String = String.Format("GroupSubject={0}", GroupSubject)
        Return Await MyBase.GetAsync(Of GroupSubjectModel)("GroupSubject", parms, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupSubjectByGroupIDAsync(ByVal GroupID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))
        Dim parms As String = String.Format("GroupID={0}", GroupID)
        Return Await MyBase.GetListAsync(Of GroupSubjectModel)("GroupSubject/GetGroupSubjectByGroupIDAsync", parms, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateGroupSubjectAsync(ByVal GroupSubjectModel As GroupSubjectModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim myRV = Await MyBase.UpdateAsync(Of GroupSubjectModel)("GroupSubject", GroupSubjectModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is cleared only after the server accepted the update, so a failed call
        ' leaves the model marked changed and it can be sent again.
        If myRV.Success Then
            GroupSubjectModel.AcceptAllChanges()
        End If
        Return myRV
    End Function

    Public Async Function UpdateGroupSubjectListAsync(ByVal GroupSubjectModels As List(Of GroupSubjectModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list returns a default reply without contacting the server.
        If GroupSubjectModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, an empty list
            ' still goes to UpdateListAsync.
            Dim Updates = GroupSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim myRV = Await MyBase.UpdateListAsync(Of GroupSubjectModel)("GroupSubject", Updates, UseMaster).ConfigureAwait(False)
            If myRV.Success Then
                ' Accepts changes only on the models that were actually sent, leaving the
                ' filtered-out ones untouched.
                For Each m In Updates
                    m.AcceptAllChanges()
                Next
            End If
            Return myRV
        Else
            Return New ServerReplyContext()
        End If
    End Function



#End Region

#Region "Local Table Functionality"
#End Region

#Region "Synchronization Functions"

    ''' <summary>
    ''' Validation must come first so the table exists before rows are fetched. Its ReplyObject,
    ''' False for a freshly created table, is passed to GetToSyncAsync.
    ''' </summary>
    Public Async Function GetGroupSubjectToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncGroupSubjectModel))
        Dim myOR = ValidateLocalTable(UseMasterDatabase)
        If myOR.Success Then
            Return Await MyBase.GetToSyncAsync(Of syncGroupSubjectModel)("GroupSubject", myOR.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim myLR As New ServerLKModelListReplyContext(Of syncGroupSubjectModel)()
            ' A validation failure is reported in the list reply type the caller expects, with an
            ' empty second argument.
            myLR.SetError(myOR.ErrorContext, "")
            Return myLR
        End If
    End Function

    Public Async Function UpdateGroupSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupSubjectModel As syncGroupSubjectModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and batch syncs share one code path.
        Return Await UpdateGroupSubjectListToSyncAsync(RecordInSync, New List(Of syncGroupSubjectModel) From {syncGroupSubjectModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each sync model into the local table. The three commands are built once and reused,
    ''' with parameters cleared and re-added for each row.
    ''' </summary>
    Public Async Function UpdateGroupSubjectListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupSubjectModels As List(Of syncGroupSubjectModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mySR = ValidateLocalTable(UseMasterDatabase)
        If Not mySR.Success Then
            Return mySR.ToServerReplyContext()
        End If

        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If
        Dim selectSQL As New SqliteCommand("Select [GroupSubject] " &
                                    "from " & myTableName & " " &
                                    "where GroupSubject = @GroupSubject",
                                    LocalDatabase.LocalDatabaseConnection)
        selectSQL.CommandType = CommandType.Text
        ' The update leaves RecordDeleted unchanged, so a row already flagged deleted stays hidden
        ' from lookups after an update.
        Dim updateSQL As New SqliteCommand("Update " & myTableName & " " &
                                    "Set [GroupSubject] = @GroupSubject," &
                                    "[GroupID] = @GroupID," &
                                    "[Subject] = @Subject," &
                                    "[ModifiedDateTime] = @ModifiedDateTime, " &
                                    "[LastSyncDateTime] = @LastSyncDateTime " &
                                    "Where  [GroupSubject]= @GroupSubject",
                                    LocalDatabase.LocalDatabaseConnection)
        updateSQL.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0.
        Dim insertSQL As New SqliteCommand("Insert into " & myTableName & "([GroupSubject],[GroupID],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                    "values (@GroupSubject,@GroupID,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)",
                                    LocalDatabase.LocalDatabaseConnection)
        insertSQL.CommandType = CommandType.Text
        Dim myRV As New ServerReplyContext()
        Try
            '' Now that we have the sync info, we can update the data in the local table
            For Each syncGroupSubjectModel In syncGroupSubjectModels
                Dim haveRecord As Boolean = False
                '' No need to go to the database if this is the first table being synchronized
                If Not LocalDatabase.IsNewDatabase Then
                    selectSQL.Parameters.Clear()
                    selectSQL.Parameters.AddWithValue("@GroupSubject", syncGroupSubjectModel.GroupSubject.ToString)
                    Using sdr = Await selectSQL.ExecuteReaderAsync()
                        ' Any returned row marks the record as present. Because GroupSubject is
                        ' the primary key, at most one row comes back.
                        While sdr.Read
                            haveRecord = True
                        End While
                    End Using
                End If

                If haveRecord Then
                    '' have a record of this object
                    updateSQL.Parameters.Clear()
                    updateSQL.Parameters.AddWithValue("@GroupSubject", syncGroupSubjectModel.GroupSubject.ToString)

                    updateSQL.Parameters.AddWithValue("@GroupID", syncGroupSubjectModel.GroupID.ToString)

                    updateSQL.Parameters.AddWithValue("@Subject", syncGroupSubjectModel.Subject.ToString)

                    ' With RecordInSync, a null ModifiedDateTime marks the row as matching the
                    ' server and LastSyncDateTime is stamped now. Otherwise ModifiedDateTime is
                    ' stamped now and the model's LastSyncDateTime is kept. Times are stored as
                    ' yyyy-MM-dd HH:mm text, so 14:05:59 becomes 14:05.
                    If RecordInSync Then
                        updateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        updateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        updateSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        updateSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncGroupSubjectModel.LastSyncDateTime))
                    End If
                    Try
                        ' An update failure returns at once, and the Finally block still disposes
                        ' all three commands. Rows written earlier in the loop stay written.
                        Await updateSQL.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        myRV.Success = False
                        myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        myRV.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateSQL)
                        Return myRV
                    End Try
                Else
                    '' don't have a record of this object
                    insertSQL.Parameters.Clear()
                    insertSQL.Parameters.AddWithValue("@GroupSubject", syncGroupSubjectModel.GroupSubject.ToString)

                    insertSQL.Parameters.AddWithValue("@GroupID", syncGroupSubjectModel.GroupID.ToString)

                    insertSQL.Parameters.AddWithValue("@Subject", syncGroupSubjectModel.Subject.ToString)

                    If RecordInSync Then
                        insertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        insertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        insertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        insertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncGroupSubjectModel.LastSyncDateTime))
                    End If
                    Try
                        ' An insert failure leaves the loop with Exit For, so the remaining models
                        ' are skipped and the error reply is returned after the loop.
                        Await insertSQL.ExecuteNonQueryAsync
                    Catch ex As Exception
                        myRV.Success = False
                        myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        myRV.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertSQL)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors outside the per-row handlers, such as the existence select. The
            ' connection string is attached to help locate the database.
            myRV.Success = False
            myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            myRV.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every path, including the early Return from the update handler.
            selectSQL.Dispose()
            updateSQL.Dispose()
            insertSQL.Dispose()
        End Try
        Return myRV
    End Function

    ''' <summary>
    ''' When RecordInSync is set, the row is removed outright. Otherwise it is only flagged
    ''' RecordDeleted = 1, which hides it from the lookups while keeping it available for syncing. A
    ''' missing GroupSubject affects no rows and still reports success.
    ''' </summary>
    Public Async Function DeleteGroupSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal GroupSubject As Guid, _
 Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mySR = ValidateLocalTable(UseMasterDatabase)
        If Not mySR.Success Then
            Return mySR.ToServerReplyContext()
        End If

        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If
        Dim myRV As New ServerReplyContext()
        If RecordInSync Then
            Using deleteSQL As New SqliteCommand("Delete from " & myTableName & " " &
                                "where [GroupSubject] = @GroupSubject",
                                LocalDatabase.LocalDatabaseConnection)
                deleteSQL.CommandType = CommandType.Text
                Try
                    ' The GUID is passed as its string form, matching how the sync methods store
                    ' the key.
                    deleteSQL.Parameters.AddWithValue("@GroupSubject", GroupSubject.ToString)
                    Await deleteSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    myRV.Success = False
                    myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    myRV.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQL)
                End Try
            End Using
        Else
            Using deleteSQL As New SqliteCommand("Update " & myTableName & " Set RecordDeleted = 1 " &
                                "where [GroupSubject] = @GroupSubject",
                                LocalDatabase.LocalDatabaseConnection)
                deleteSQL.CommandType = CommandType.Text
                Try
                    deleteSQL.Parameters.AddWithValue("@GroupSubject", GroupSubject.ToString)
                    Await deleteSQL.ExecuteNonQueryAsync
                Catch ex As Exception
                    myRV.Success = False
                    myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    myRV.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQL)
                End Try
            End Using
        End If
        Return myRV
    End Function

    ''' <summary>
    ''' Same hard-delete versus flag-deleted rule as the single-item method, applied to many keys in
    ''' one statement.
    ''' </summary>
    Public Async Function DeleteGroupSubjectListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGroupSubjectGuids As List(Of Guid), _
 Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mySR = ValidateLocalTable(UseMasterDatabase)
        If Not mySR.Success Then
            Return mySR.ToServerReplyContext()
        End If

        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If

        ' Builds a quoted, comma-separated key list. Two GUIDs a and b become 'a','b', which fills
        ' the IN clause below.
        Dim guidList = ""
        For Each ID As Guid In syncGroupSubjectGuids
            If guidList <> "" Then guidList += ","
            guidList += "'" & ID.ToString & "'"
        Next
        Dim myRV As New ServerReplyContext()
        If RecordInSync Then
            Dim deleteSQL As New SqliteCommand("Delete from " & myTableName & " " &
                                "where [GroupSubject] In (" & guidList & ")",
                                LocalDatabase.LocalDatabaseConnection)
            Try
                deleteSQL.CommandType = CommandType.Text
                Await deleteSQL.ExecuteNonQueryAsync
            Catch ex As Exception
                myRV.Success = False
                myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                myRV.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQL)
            Finally
                ' The Finally block disposes the command whether or not the statement failed.
                deleteSQL.Dispose()
            End Try
        Else
            Dim deleteSQL As New SqliteCommand("Update " & myTableName & " Set RecordDeleted = 1 " &
                                "where [GroupSubject] In (" & guidList & ")",
                                LocalDatabase.LocalDatabaseConnection)
            Try
                deleteSQL.CommandType = CommandType.Text
                Await deleteSQL.ExecuteNonQueryAsync
            Catch ex As Exception
                myRV.Success = False
                myRV.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                myRV.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteSQL)
            Finally
                deleteSQL.Dispose()
            End Try
        End If
        Return myRV
    End Function

#End Region

    ''' <summary>
    ''' The predicate, when given, is raw SQL inserted into the WHERE clause. Deleted rows are
    ''' always excluded, and a validation failure falls through to the error reply at the end.
    ''' </summary>
    Public Async Function GroupSubjectLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKGroupSubjectModel))
        Dim myReturn As New ServerLKModelListReplyContext(Of LKGroupSubjectModel)()
        Dim myOR = ValidateLocalTable(UseMasterDatabase)
        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If
        If myOR.Success Then
            Dim mySQL As String = ""
            Dim sortorder As String = GetLookupListSortOrder()
            ' Without a configured sort order, results are ordered by GroupID, qualified with the
            ' table name.
            If sortorder = "" Then sortorder = "order by " & myTableName & ".GroupID"
            mySQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                mySQL += " where " & myTableName & ".RecordDeleted = 0 " & sortorder
            Else
                ' The parentheses keep an OR in the predicate from bypassing the deleted filter.
                ' "GroupID='x' or Subject='y'" becomes where (GroupID='x' or Subject='y') and
                ' tblGroupSubject.RecordDeleted = 0.
                mySQL += " where (" & Predicate & ") and " & myTableName & ".RecordDeleted = 0 " & sortorder
            End If

            Using selectcmd As New SqliteCommand(mySQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    selectcmd.CommandType = CommandType.Text
                    Using rdr = Await selectcmd.ExecuteReaderAsync()
                        While rdr.Read
                            myReturn.ModelList.Add(ReadLookup(rdr))
                        End While
                        ' Returning inside the Using blocks still closes the reader and disposes
                        ' the command.
                        Return myReturn
                    End Using
                Catch ex As Exception
                    myReturn.Success = False
                    myReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    myReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectcmd)
                    Return myReturn
                End Try
            End Using
        End If
        '' Validate Local Table Failed, so return an error
        myReturn.Success = False
        myReturn.ErrorContext = myOR.ErrorContext
        Return myReturn
    End Function


    ''' <summary>
    ''' The reader loop keeps the last row read, and the key is unique, so at most one model is set.
    ''' If no live row matches, Model stays unset and the reply is not marked failed.
    ''' </summary>
    Public Async Function GroupSubjectLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKGroupSubjectModel))
        Dim myRV = ValidateLocalTable(UseMasterDatabase)
        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If
        If myRV.Success Then
            Dim myResult As New ServerLKModelReplyContext(Of LKGroupSubjectModel)()
            Using selectcmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where GroupSubject = '{0}' and " & myTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    selectcmd.CommandType = CommandType.Text
                    Using rdr = Await selectcmd.ExecuteReaderAsync()
                        While rdr.Read
                            myResult.Model = ReadLookup(rdr)
                        End While
                        Return myResult
                    End Using
                Catch ex As Exception
                    myResult.Success = False
                    myResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    myResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectcmd)
                    Return myResult
                End Try
            End Using
        End If
        ' Reached only when validation failed, and carries its error.
        Return New ServerLKModelReplyContext(Of LKGroupSubjectModel) With {.Success = False, .ErrorContext = myRV.ErrorContext}
    End Function

#Region "Well Designed Database Functions for Local Database"
    ''' <summary>
    ''' Unlike the other lookups, a validation failure returns straight away, before any SQL is
    ''' built.
    ''' </summary>
    Public Async Function GroupSubjectLookupByGroupIDAsync(ByVal GroupID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupSubjectModel))
        Dim myReturn As New ServerModelListReplyContext(Of LKGroupSubjectModel)()

        Dim myOR = ValidateLocalTable(UseMasterDatabase)
        If Not myOR.Success Then
            myReturn.Success = False
            myReturn.ErrorContext = myOR.ErrorContext
            Return myReturn
        End If

        Dim myTableName As String = "tblGroupSubject"
        If UseMasterDatabase Then
            myTableName += "Master"
        End If

        Dim mySQL As String = ""
        Dim mySortOrder As String = GetLookupListSortOrder()
        ' The default sort here is the unqualified GroupID column.
        If mySortOrder = "" Then mySortOrder = "order by GroupID"
        mySQL = LookupSQL(UseMasterDatabase)
        ' {0} is filled below by String.Format with the GroupID in the same string form the sync
        ' methods store, so the equality test matches stored rows.
        mySQL += " where GroupID = '{0}' and " & myTableName & ".RecordDeleted=0 " & mySortOrder

        Using selectcmd As New SqliteCommand(String.Format(mySQL, GroupID), LocalDatabase.LocalDatabaseConnection)
            Try
                selectcmd.CommandType = CommandType.Text
                Using rdr = Await selectcmd.ExecuteReaderAsync()
                    While rdr.Read
                        myReturn.ModelList.Add(ReadLookup(rdr))
                    End While
                    Return myReturn
                End Using
            Catch ex As Exception
                myReturn.Success = False
                myReturn.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                myReturn.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectcmd)
                Return myReturn
            End Try
        End Using

    End Function

#End Region

End Class
