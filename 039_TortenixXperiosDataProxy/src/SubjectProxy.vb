' Keeps a local SQLite table of subjects in step with a remote service and reads lookup rows from
' it. Every local method picks the table name afresh, tblSubject or tblSubjectMaster when
' UseMasterDatabase is set, and opens its own DatabaseConnection for that one call.
' ValidateLocalTable creates or rebuilds that table; the read and write methods below query it
' without creating it. Writes run the upsert or delete inside one transaction that is committed at
' the end. The remote methods pass endpoint names and query strings to inherited helpers, and the
' update methods clear change tracking on the models only after the server reports success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Members used here but not declared, such as UseMasterDatabase, APIKey, GetErrorContext,
''' DocumentSQLiteCommand and the GetModel/UpdateModel helpers, are reached through
''' TortenixBaseProxy or the imported namespaces.
''' </summary>
Public Class SubjectProxy
    Inherits TortenixBaseProxy
#Region "Local Sync Functions"
    ''' <summary>
    ''' Sets nothing, so the master-database, API-key and unauthorised-service settings keep
    ''' whatever the base class starts them at.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' When an API key is given, UseUnauthorisedAPIService defaults to True, while the overload
    ''' below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no API key and defaults UseUnauthorisedAPIService to False, the opposite of the
    ''' overload above.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' ReplyObject is True when the table already exists at version 1, and False when it had to be
    ''' created or rebuilt, meaning it is now empty. Example: a stored version of 0 with the table
    ''' present leads to a drop, then the create script, and a reply of False. On any failure
    ''' Success is False and the method returns at once.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Using dbc As New DatabaseConnection
            ' The schema version this code expects; raising it makes the next call drop and
            ' recreate the table.
            Dim dbVersion As Integer = 1
            Dim verReply = LocalDatabase.GetLocalObjectVersionNo(tn, dbc.Connection)
            If verReply.Success = False Then
                ' Carries the version lookup's error into a Boolean reply, setting the payload to
                ' False.
                Reply = verReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return (Reply)
            End If

            Dim TableReply = LocalDatabase.TableExists(tn, dbc.Connection)
            If TableReply.Success = False Then
                Return (TableReply)
            End If

            ' The table is rebuilt if it is missing or if its recorded version differs from
            ' dbVersion.
            If verReply.ReplyObject <> dbVersion OrElse TableReply.ReplyObject = False Then
                If TableReply.ReplyObject Then
                    ' A plain DROP TABLE fails in SQLite when the table does not exist, so the
                    ' drop runs only after TableExists has confirmed it.
                    Dim dReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tn & "", dbc.Connection)
                    If dReply.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = dReply.ErrorContext

                        Return (Reply)
                    End If
                End If

                ' GetCreateSQLite can return several statements. They run in order, and the first
                ' failure stops the loop and is returned.
                Dim grec = SubjectModel.GetCreateSQLite(UseMasterDatabase)
                For Each s In grec
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(s, dbc.Connection)
                    If createReply.Success = False Then
                        Reply.Success = False
                        Reply.ErrorContext = createReply.ErrorContext

                        Return (Reply)
                    End If
                Next

                ' Reports the rebuild so the caller knows the local table now holds no rows.
                Reply.ReplyObject = False

            End If

        End Using

        Return (Reply)
    End Function
    ''' <summary>
    ''' Maps one lookup row. Subject is stored as text and parsed back to a Guid, which throws if
    ''' the text is malformed. ResourceGroup may be NULL, so it goes through ReadSQLiteNullable with
    ''' the "Guid" tag.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSubjectModel
        Return New LKSubjectModel With {
            .Subject = Guid.Parse(CType(sdr("Subject"), String)),
            .SubjectDsc = CType(sdr("SubjectDsc"), String),
            .ResourceGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceGroup"), "Guid"),
            .Archive = CType(sdr("Archive"), Boolean)
            }
    End Function
    ''' <summary>
    ''' Returns an unfiltered select of every column. Callers append their own where and order by
    ''' clauses.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Dim sSQL As String = "Select * from " & tn & ""

        Return (sSQL)
    End Function
    ''' <summary>
    ''' Wraps the single model in a list so it goes through the same transactional upsert as a
    ''' batch.
    ''' </summary>
    Public Async Function UpdateSubjectToSyncAsync(RecordInSync As Boolean, SubjectModel As SubjectModel) As Task(Of ServerReplyContext)
        Return Await UpdateSubjectListToSyncAsync(RecordInSync, New List(Of SubjectModel) From {SubjectModel})
    End Function
    ''' <summary>
    ''' Upserts each model: it checks by Subject whether the row exists, then updates or inserts it.
    ''' With RecordInSync True, ModifiedDateTime is NULL and LastSyncDateTime is now, marking the
    ''' row as matching the server. With False, ModifiedDateTime is now and LastSyncDateTime keeps
    ''' the model's value, marking a pending local change. Any failure returns before Commit, so
    ''' disposing the transaction rolls back the whole batch.
    ''' </summary>
    Public Async Function UpdateSubjectListToSyncAsync(RecordInSync As Boolean, SubjectModels As List(Of SubjectModel)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If
        Using dbc As New DatabaseConnection
            ' True requests a deferred transaction in Microsoft.Data.Sqlite, so the write lock is
            ' taken at the first write instead of at begin.
            Using tReply = dbc.Connection.BeginTransaction(True)

            ' Microsoft.Data.Sqlite requires every command on a connection with an open
            ' transaction to name that transaction. All three commands are built once and reused
            ' for each model.
            Using CheckCommand As New Microsoft.Data.Sqlite.SqliteCommand("Select [Subject] from " & tn & " where Subject = @Subject", dbc.Connection, tReply)
                CheckCommand.CommandType = CommandType.Text

                Using uCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tn & " Set [Subject] = @Subject,[SubjectDsc] = @SubjectDsc,[ResourceGroup] = @ResourceGroup,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Subject]= @Subject", dbc.Connection, tReply)
                uCommand.CommandType = CommandType.Text
                Using iCommand As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & tn & "([Subject],[SubjectDsc],[ResourceGroup],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Subject,@SubjectDsc,@ResourceGroup,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, tReply)
                iCommand.CommandType = CommandType.Text
                Try
                    For Each SubjectModel In SubjectModels
                        Dim IsPresent = False

                        ' AddWithValue appends, so the parameters are cleared before each model;
                        ' otherwise a reused command would carry duplicates.
                        CheckCommand.Parameters.Clear()
                        CheckCommand.Parameters.AddWithValue("@Subject", SubjectModel.Subject.ToString)


                        Try
                            ' Reading any returned row marks the Subject as already present
                            ' locally.
                            Using sdr = Await CheckCommand.ExecuteReaderAsync
                                While sdr.Read
                                    IsPresent = True
                                End While
                            End Using
                        Catch ex As Exception
                            Reply.Success = False
                            ' Records the method name and the failing check command, then returns
                            ' without committing.
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckCommand)
                            Return Reply
                        End Try

                        ' An update leaves RecordDeleted untouched, so a soft-deleted row stays
                        ' deleted. Only an insert sets it to 0.
                        If IsPresent Then
                            uCommand.Parameters.Clear()
                            Try
                                uCommand.Parameters.AddWithValue("@Subject", SubjectModel.Subject.ToString)
                                uCommand.Parameters.AddWithValue("@SubjectDsc", SubjectModel.SubjectDsc)
                                ' SetSQLiteNullable with the "Guid" tag is the write-side
                                ' counterpart of ReadSQLiteNullable in ReadLookup.
                                uCommand.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(SubjectModel.ResourceGroup, "Guid"))
                                uCommand.Parameters.AddWithValue("@Archive", SubjectModel.Archive)

                                If RecordInSync Then
                                    uCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Times are written as local-time text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, which sorts the same way as text and as
                                    ' time.
                                    uCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    uCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ' Keeps the model's own last-sync time, so the row still shows
                                    ' when it was last synced while ModifiedDateTime flags the
                                    ' edit.
                                    uCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SubjectModel.LastSyncDateTime))
                                End If

                                Await uCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(uCommand)
                                Return Reply
                            End Try
                        Else
                            Try
                                iCommand.Parameters.Clear()
                                iCommand.Parameters.AddWithValue("@Subject", SubjectModel.Subject.ToString)
                                iCommand.Parameters.AddWithValue("@SubjectDsc", SubjectModel.SubjectDsc)
                                iCommand.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(SubjectModel.ResourceGroup, "Guid"))
                                iCommand.Parameters.AddWithValue("@Archive", SubjectModel.Archive)


                                ' Same in-sync rule as the update branch. A new row written as in
                                ' sync gets a NULL ModifiedDateTime.
                                If RecordInSync Then
                                    iCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    iCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    iCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    iCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SubjectModel.LastSyncDateTime))

                                End If
                                Await iCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                Reply.Success = False
                                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(iCommand)
                                Return Reply
                            End Try

                        End If
                    Next
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    Reply.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return Reply
                End Try

                ' Reached only when every model has been written without error.
                tReply.Commit()
                End Using
                End Using
            End Using
            End Using

        End Using

        Return (Reply)
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise RecordDeleted is set to 1,
    ''' so the row stays in the table but is hidden from SubjectLookupAsync, which filters on
    ''' RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteSubjectToSyncAsync(RecordInSync As Boolean, Subject As Guid) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Using dbc As New DatabaseConnection
            ' Deferred transaction bound to the delete command, as Microsoft.Data.Sqlite requires
            ' while a transaction is open.
            Using tReply = dbc.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using dCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tn & " where [Subject] = @Subject", dbc.Connection, tReply)
                        dCommand.CommandType = CommandType.Text
                        Try
                            dCommand.Parameters.AddWithValue("@Subject", Subject.ToString)
                            Await dCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dCommand)
                        End Try

                    End Using
                Else

                    ' Soft delete: marks the row but keeps its data.
                    Using dCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [Subject] = @Subject", dbc.Connection, tReply)
                        dCommand.CommandType = CommandType.Text
                        Try
                            dCommand.Parameters.AddWithValue("@Subject", Subject.ToString)
                            Await dCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dCommand)
                        End Try

                    End Using
                End If

                tReply.Commit()
            End Using
        End Using

        Return (Reply)
    End Function
    ''' <summary>
    ''' Same hard-or-soft delete rule as DeleteSubjectToSyncAsync, applied to many rows in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteSubjectListToSyncAsync(RecordInSync As Boolean, syncSubjectGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Dim SubjectDeleteList As String = ""

        ' Builds a quoted, comma-separated IN list. Example: two Guids give 'guid1','guid2'.
        ' Guid.ToString yields only hex digits and hyphens. An empty list gives IN (), which
        ' SQLite accepts and which matches no rows.
        For Each Subject In syncSubjectGuids
            If SubjectDeleteList <> "" Then
                SubjectDeleteList += ","
            End If
            SubjectDeleteList += "'" & Subject.ToString & "'"
        Next

        Using dbc As New DatabaseConnection
            Dim tReply = dbc.Connection.BeginTransaction(True)

            If RecordInSync Then
                Using dCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tn & " where [Subject] In (" & SubjectDeleteList & ")", dbc.Connection, tReply)
                    dCommand.CommandType = CommandType.Text
                    Try
                        Await dCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dCommand)
                    End Try

                End Using
            Else

                ' Soft delete of every listed Subject in one update.
                Using dCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tn & " Set RecordDeleted = 1 where [Subject] In (" & SubjectDeleteList & ")", dbc.Connection, tReply)
                    dCommand.CommandType = CommandType.Text
                    Try
                        Await dCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dCommand)
                    End Try

                End Using
            End If

            tReply.Commit()
        End Using

        Return (Reply)
    End Function
    ''' <summary>
    ''' Predicate is a raw SQL fragment. It is wrapped in parentheses so that an OR inside it cannot
    ''' bypass the RecordDeleted = 0 filter. Example: "A or B" becomes where (A or B) and
    ''' tblSubject.RecordDeleted = 0 order by tblSubject.SubjectDsc.
    ''' </summary>
    Public Async Function SubjectLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSubjectModel))
        Dim Reply As New ServerLKModelListReplyContext(Of LKSubjectModel)
        Dim lklist As New List(Of LKSubjectModel)
        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Dim sSQL = ""

        ' Whatever GetLookupListSortOrder returns is appended as-is, so it must be a complete
        ' order by clause. An empty result falls back to ordering by SubjectDsc.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & tn & ".SubjectDsc"
        End If


        sSQL = LookupSQL()
        If Predicate = "" Then
            sSQL += " where " & tn & ".RecordDeleted = 0 " & SortOrder
        Else
            sSQL += " where (" & Predicate & ") and " & tn & ".RecordDeleted = 0 " & SortOrder
        End If


        Using dbc As New DatabaseConnection
            ' Read-only query, so no transaction is opened.
            Using sqlc As New SqliteCommand(sSQL, dbc.Connection)
                Try
                    sqlc.CommandType = CommandType.Text
                    Using sdr = Await sqlc.ExecuteReaderAsync
                        While sdr.Read
                            lklist.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read. On failure the
                    ' reply carries the error instead.
                    Reply.ModelList = lklist
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlc)
                End Try
            End Using
        End Using

        Return Reply

    End Function
    ''' <summary>
    ''' Builds the predicate with the Guid's default hyphenated text, which matches how Subject is
    ''' written in the upsert. If no row is found, or the row is soft-deleted, Model is Nothing and
    ''' the reply still reports success.
    ''' </summary>
    Public Async Function SubjectLookupItemAsync(Subject As Guid) As Task(Of ServerLKModelReplyContext(Of LKSubjectModel))
        Dim Reply As New ServerLKModelReplyContext(Of LKSubjectModel)

        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Dim lReply = Await SubjectLookupAsync(String.Format(tn & ".Subject = '{0}'", Subject))
        If lReply.Success Then
            Reply.Model = lReply.ModelList.FirstOrDefault
        Else
            Reply.SetError(lReply.ErrorContext, "")
        End If

        Return (Reply)

    End Function
    ''' <summary>
    ''' Compares ResourceGroup as text. Rows whose ResourceGroup is NULL never match.
    ''' </summary>
    Public Async Function SubjectLookupByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSubjectModel))
        Dim Reply As ServerLKModelListReplyContext(Of LKSubjectModel)
        Dim tn = "tblSubject"
        If UseMasterDatabase Then
            tn += "Master"
        End If

        Reply = Await SubjectLookupAsync(String.Format("{0}.ResourceGroup = '{1}'", tn, ResourceGroup))
        Return Reply
    End Function
#End Region

#Region "Remote Sync Functions"

    ''' <summary>
    ''' Pages through the remote list with Offset and Take, 10000 rows by default. The Boolean is
    ''' written into the query string as True or False.
    ''' </summary>
    Public Async Function GetSubjectModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SubjectModel))
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of SubjectModel)("Subject/GetSubjectModelList", Params).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' SubjectDependantsMask is passed to the server unchanged as an integer.
    ''' </summary>
    Public Async Function GetSubjectModelAsync(Subject As Guid, SubjectDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of SubjectModel))
        Dim Params As String = String.Format("Subject={0}&SubjectDependantsMask={1}", Subject, SubjectDependantsMask)
        Return Await GetModelAsync(Of SubjectModel)("Subject", Params).ConfigureAwait(False)
    End Function


    Public Async Function GetSubjectModelListByResourceGroupAsync(ResourceGroup As Guid, SubjectDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of SubjectModel))
        Dim Params As String = String.Format("ResourceGroup={0}&SubjectDependantsMask={1}", ResourceGroup, SubjectDependantsMask)
        Return Await GetModelListAsync(Of SubjectModel)("Subject/GetSubjectModelListByResourceGroup", Params).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Change tracking is cleared only on success, so a model whose update failed keeps its pending
    ''' changes for a retry.
    ''' </summary>
    Public Async Function UpdateSubjectModelAsync(SubjectModel As SubjectModel) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateModelAsync(Of SubjectModel)("Subject", SubjectModel).ConfigureAwait(False)
        If Reply.Success Then
            SubjectModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted. A non-empty input whose models are
    ''' all unchanged still makes a server call, with an empty list. An empty input makes no call
    ''' and returns a new, default reply.
    ''' </summary>
    Public Async Function UpdateSubjectModelListAsync(SubjectModels As List(Of SubjectModel)) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        If SubjectModels.Count > 0 Then
            Dim UpdateList = SubjectModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Reply = Await UpdateModelListAsync(Of SubjectModel)("Subject", UpdateList).ConfigureAwait(False)
            If Reply.Success Then
                For Each SubjectModel In UpdateList
                    SubjectModel.AcceptAllChanges()
                Next
            End If
        Else
            Reply = New ServerReplyContext
        End If
        Return Reply
    End Function

#End Region

    ''' <summary>
    ''' Forwards the last sync time, the paging values, CustomerID, Owner and the split mode to the
    ''' inherited GetToSyncAsync under the "Subject" endpoint.
    ''' </summary>
    Public Async Function GetSubjectToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SubjectModel))
        Return Await GetToSyncAsync(Of SubjectModel)("Subject", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
