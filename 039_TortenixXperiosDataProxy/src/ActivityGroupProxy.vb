' Keeps a local SQLite copy of activity groups and talks to a remote service for the same records,
' on top of TortenixBaseProxy. ValidateLocalTable builds or rebuilds the local table, chosen as
' tblActivityGroup or tblActivityGroupMaster by UseMasterDatabase. The sync methods then upsert,
' soft-delete or hard-delete local rows. The lookup methods read those rows back through LookupSQL
' and ReadLookup. The query, save and sync methods hand work to base-class calls named by the
' "ActivityGroup" route. UseMasterDatabase is set in the constructors and steers every local table
' name, so it must not change between validating the table and using it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ServerReplyContextExtensions
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports Azure.Storage.Blobs
Imports System.Security.Cryptography
Imports System.Data.SqlTypes


Public Class ActivityGroupProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used when calling the remote service with a key; unlike the other overload,
    ''' UseUnauthorisedAPIService defaults to True here.
    ''' </summary>
    Public Sub New(ByVal APIKey As String,
            Optional UseMaster As Boolean = False,
            Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets the database choice without an API key; UseUnauthorisedAPIService defaults to False,
    ''' the opposite of the key overload.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean,
                   Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Table Methods"
    ''' <summary>
    ''' ReplyObject comes back True when the table already exists at version 2 and False when it was
    ''' created or rebuilt. A caller can use False to see that the local data is now empty. Any
    ''' failed step returns Success False with ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblActivityGroup"
        If UseMasterDatabase Then tableName &= "Master"
        Using cn As New DatabaseConnection
            ' Expected schema version; raising it makes every existing local table get dropped and
            ' recreated on the next call.
            Dim tableVersionNo As Integer = 2
            Dim versionReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, cn.Connection)
            If Not versionReply.Success Then
                ' Carries the version lookup's error into a Boolean reply, with False as the
                ' value.
                reply = versionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return reply
            End If

            Dim existsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, cn.Connection)
            If Not existsReply.Success Then Return existsReply

            ' Rebuilds when either check fails. Example: a stored version of 1 against 2 with the
            ' table present drops it and then creates it; a missing table skips the drop and only
            ' creates.
            If versionReply.ReplyObject <> tableVersionNo OrElse Not existsReply.ReplyObject Then
                If existsReply.ReplyObject Then
                    Dim dropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName, cn.Connection)
                    If Not dropReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = dropReply.ErrorContext
                        Return reply
                    End If
                End If

                ' The model supplies the create statements for the chosen database. They run in
                ' order and stop at the first failure, which can leave some of them applied.
                Dim createSQL As List(Of String) = ActivityGroupModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql As String In createSQL
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, cn.Connection)
                    If Not createReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = createReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False
            End If
        End Using

        Return reply
    End Function

#End Region

#Region "Lookup Methods"
    ''' <summary>
    ''' Maps one row of the LookupSQL result to a lookup model, so the column names read here must
    ''' match that select list. GUID columns are stored as text, which is why they go through
    ''' Guid.Parse. A malformed or null value in a non-nullable column throws. Faculty goes through
    ''' ReadSQLiteNullable so a null column is allowed.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityGroupModel
        Dim model As New LKActivityGroupModel
            model.ActivityGroup = Guid.Parse(CStr(sdr("ActivityGroup")))
            model.ActivityGroupDsc = CStr(sdr("ActivityGroupDsc"))
            model.TeacherActivityType = Guid.Parse(CStr(sdr("TeacherActivityType")))
            model.Faculty = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Faculty"), "Guid")
            model.Archive = CBool(sdr("Archive"))
            model.TeacherActivityTypeDsc = CStr(sdr("TeacherActivityTypeDsc"))
            model.TeacherActivityCategory = CInt(sdr("TeacherActivityCategory"))

        Return model

    End Function

    ''' <summary>
    ''' The inner join drops any activity group whose TeacherActivityType has no matching row.
    ''' ActivityGroupLookupAsync adds where and order clauses using the Master-suffixed name when
    ''' UseMasterDatabase is set, so those clauses must match the table names in the transformed
    ''' text.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL($"Select tblActivityGroup.ActivityGroup,
			tblActivityGroup.ActivityGroupDsc,
			tblActivityGroup.TeacherActivityType,
			tblActivityGroup.Faculty,
			tblActivityGroup.Archive,
			tblTeacherActivityType.TeacherActivityTypeDsc,
			tblTeacherActivityType.TeacherActivityCategory
			From tblActivityGroup
			inner join tblTeacherActivityType on tblTeacherActivityType.TeacherActivityType=tblActivityGroup.TeacherActivityType
		", UseMasterDatabase)
    End Function

#End Region

#Region "Update Methods"
#Region "Sync Methods"

    ''' <summary>
    ''' Wraps one model in a list so single and batch saves share the same upsert path and
    ''' transaction handling.
    ''' </summary>
    Public Async Function UpdateActivityGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityGroupModel As ActivityGroupModel) As Task(Of ServerReplyContext)
        Return Await UpdateActivityGroupListToSyncAsync(RecordInSync, {ActivityGroupModel}.ToList)
    End Function

    ''' <summary>
    ''' Upserts each model inside one transaction. It checks for an existing row by ActivityGroup
    ''' and then runs either the update or the insert command. RecordInSync True marks the row as
    ''' matching the server: ModifiedDateTime is cleared and LastSyncDateTime is set to now. False
    ''' marks a local edit: ModifiedDateTime is set to now and the model's own LastSyncDateTime is
    ''' kept. An empty list commits an empty transaction and succeeds.
    ''' </summary>
    Public Async Function UpdateActivityGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityGroupModels As List(Of ActivityGroupModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblActivityGroup"
        If MyBase.UseMasterDatabase Then tableName &= "Master"
        Using cn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the Boolean argument asks for a deferred transaction, which
            ' takes its lock on first use rather than at begin.
            Using sqlTran = cn.Connection.BeginTransaction(True)
                ' The three commands are created once and reused for every model, so their
                ' parameters are cleared at the start of each use.
                Using cmSelect As New SqliteCommand($"Select [ActivityGroup] from {tableName} where ActivityGroup = @ActivityGroup", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                    Using cmUpdate As New SqliteCommand($"Update {tableName} Set [ActivityGroup] = @ActivityGroup,[ActivityGroupDsc] = @ActivityGroupDsc,[TeacherActivityType] = @TeacherActivityType,[Faculty] = @Faculty,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityGroup]= @ActivityGroup", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                        Using cmInsert As New SqliteCommand($"Insert into {tableName}([ActivityGroup],[ActivityGroupDsc],[TeacherActivityType],[Faculty],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityGroup,@ActivityGroupDsc,@TeacherActivityType,@Faculty,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                            Try
                                For Each activityGroupModel In ActivityGroupModels
                                    Dim RecordExists As Boolean = False
                                    cmSelect.Parameters.Clear()
                                    ' The key is bound as its string form, matching how GUIDs are
                                    ' written by the insert and update and parsed back in
                                    ' ReadLookup.
                                    cmSelect.Parameters.AddWithValue("@ActivityGroup", activityGroupModel.ActivityGroup.ToString)
                                    Try
                                        Using sdr As SqliteDataReader = Await cmSelect.ExecuteReaderAsync
                                            ' Only the existence of a row matters, so the loop
                                            ' just records that at least one was read.
                                            Do While sdr.Read
                                                RecordExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        reply.Success = False
                                        reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                        reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmSelect)
                                        ' Returning here skips the Commit, so disposing the
                                        ' transaction discards the rows already written earlier in
                                        ' this batch.
                                        Return reply
                                    End Try

                                    If RecordExists Then
                                        cmUpdate.Parameters.Clear()
                                        Try
                                            cmUpdate.Parameters.AddWithValue("@ActivityGroup", activityGroupModel.ActivityGroup.ToString)
                                            cmUpdate.Parameters.AddWithValue("@ActivityGroupDsc", activityGroupModel.ActivityGroupDsc)
                                            cmUpdate.Parameters.AddWithValue("@TeacherActivityType", activityGroupModel.TeacherActivityType.ToString)
                                            ' SetSQLiteNullable turns an empty Faculty into a
                                            ' database null, matching ReadSQLiteNullable on the
                                            ' read side.
                                            cmUpdate.Parameters.AddWithValue("@Faculty", CoreFunctions.SetSQLiteNullable(activityGroupModel.Faculty, "Guid"))
                                            cmUpdate.Parameters.AddWithValue("@Archive", activityGroupModel.Archive)

                                            If RecordInSync Then
                                                cmUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' The fixed-width, zero-padded text format makes
                                                ' stored timestamps sort in time order when compared
                                                ' as strings.
                                                cmUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                cmUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                cmUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", activityGroupModel.LastSyncDateTime))
                                            End If

                                            ' The update leaves RecordDeleted as it is, so a row
                                            ' already marked deleted stays marked after it is
                                            ' updated.
                                            Await cmUpdate.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmUpdate)
                                            Return reply
                                        End Try
                                    Else

                                        ' New rows always start with RecordDeleted 0 from the
                                        ' literal in the insert text.
                                        cmInsert.Parameters.Clear()
                                        Try
                                            cmInsert.Parameters.AddWithValue("@ActivityGroup", activityGroupModel.ActivityGroup.ToString)
                                            cmInsert.Parameters.AddWithValue("@ActivityGroupDsc", activityGroupModel.ActivityGroupDsc)
                                            cmInsert.Parameters.AddWithValue("@TeacherActivityType", activityGroupModel.TeacherActivityType.ToString)
                                            cmInsert.Parameters.AddWithValue("@Faculty", CoreFunctions.SetSQLiteNullable(activityGroupModel.Faculty, "Guid"))
                                            cmInsert.Parameters.AddWithValue("@Archive", activityGroupModel.Archive)

                                            If RecordInSync Then
                                                cmInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                cmInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                cmInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", activityGroupModel.LastSyncDateTime))
                                            End If

                                            Await cmInsert.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmInsert)
                                            Return reply
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                                reply.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                                Return reply
                            End Try
                            ' Reached only when every model succeeded; all writes in the batch
                            ' become visible together.
                            sqlTran.Commit()
                        End Using
                    End Using
                End Using
            End Using
        End Using

        Return reply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, which keeps the
    ''' row but hides it from the lookups, because they filter on RecordDeleted = 0. A key with no
    ''' row affects nothing and still succeeds.
    ''' </summary>
    Public Async Function DeleteActivityGroupToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityGroup As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblActivityGroup"
        If MyBase.UseMasterDatabase Then tableName &= "Master"
        Using cn As New DatabaseConnection
            Using sqlTran = cn.Connection.BeginTransaction(True)
                ' Chooses between a physical delete and a soft-delete flag, each run inside the
                ' same transaction.
                If RecordInSync Then
                    'True Delete
                    Using cmDelete As New SqliteCommand("Delete from " & tableName & " where [ActivityGroup] = @ActivityGroup", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                        Try
                            cmDelete.Parameters.AddWithValue("@ActivityGroup", ActivityGroup.ToString)
                            Await cmDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmDelete)
                        End Try
                    End Using

                Else
                    'Mark as deleted
                    Using cmMarkDeleted As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ActivityGroup] = @ActivityGroup", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                        Try
                            cmMarkDeleted.Parameters.AddWithValue("@ActivityGroup", ActivityGroup.ToString)
                            Await cmMarkDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmMarkDeleted)
                        End Try
                    End Using

                End If

                ' The commit runs after either branch, whatever the outcome recorded in reply.
                sqlTran.Commit()
            End Using
        End Using

        Return reply

    End Function


    ''' <summary>
    ''' Same choice between a hard delete and a soft delete as DeleteActivityGroupToSyncAsync, but
    ''' applied to many keys in one statement through an IN list.
    ''' </summary>
    Public Async Function DeleteActivityGroupListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityGroupGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblActivityGroup"
        If MyBase.UseMasterDatabase Then tableName &= "Master"
        ' Builds a quoted, comma-separated list of keys in their string form. Example: two keys g1
        ' and g2 give 'g1','g2', so the clause reads In ('g1','g2').
        Dim DeleteList As String = ""
        For Each ID As Guid In syncActivityGroupGuids
            If DeleteList <> "" Then DeleteList &= ","
            DeleteList &= $"'{ID.ToString}'"
        Next
        Using cn As New DatabaseConnection
            Using sqlTran = cn.Connection.BeginTransaction(True)
                ' One statement covers every key, so the flag choice applies to the whole list,
                ' not per key.
                If RecordInSync Then
                    'True Delete
                    Using cmDeleteList As New SqliteCommand("Delete from " & tableName & " where [ActivityGroup] In (" & DeleteList & ")", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                        Try
                            Await cmDeleteList.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmDeleteList)
                        End Try
                    End Using

                Else
                    'Mark as deleted
                    Using cmMarkDeleted As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ActivityGroup] In (" & DeleteList & ")", cn.Connection, sqlTran) With {.CommandType = CommandType.Text}
                        Try
                            Await cmMarkDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmMarkDeleted)
                        End Try
                    End Using

                End If
                ' Commits the single statement's effect for all listed keys together.
                sqlTran.Commit()
            End Using
        End Using
        Return reply

    End Function

#End Region

#End Region

#Region "Model List Methods"

#Region "Lookups"



    ''' <summary>
    ''' Returns non-deleted lookup rows, optionally narrowed by a raw SQL predicate that is pasted
    ''' into the where clause. The sort comes from GetLookupListSortOrder and falls back to the
    ''' description. Example: Predicate "a = 1 or b = 2" becomes "where (a = 1 or b = 2) and
    ''' tblActivityGroup.RecordDeleted = 0 order by tblActivityGroup.ActivityGroupDsc".
    ''' </summary>
    Public Async Function ActivityGroupLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityGroupModel))
        Dim LookupListReply As New ServerLKModelListReplyContext(Of LKActivityGroupModel)
        Dim LookupList As New List(Of LKActivityGroupModel)
        Dim tableName As String = "tblActivityGroup"
        If UseMasterDatabase Then tableName &= "Master"

        Dim sql As String = ""
        Dim sort As String = GetLookupListSortOrder()
        ' An empty sort from the base class means ordering by description, using the same table
        ' name as the filter.
        If sort = "" Then sort = "order by " & tableName & ".ActivityGroupDsc"
        sql = LookupSQL()

        ' The predicate is wrapped in parentheses so an OR inside it cannot get around the
        ' RecordDeleted filter.
        If Predicate = "" Then
            sql &= " where " & tableName & ".RecordDeleted = 0 " & sort
        Else
            sql &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sort
        End If
        Using cn As New DatabaseConnection
            Using cm As New SqliteCommand(sql, cn.Connection)
                Try
                    cm.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cm.ExecuteReaderAsync
                        Do While sdr.Read
                            LookupList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    ' The list is set only after every row has been read; a failure part way
                    ' through returns Success False instead of a partial list.
                    LookupListReply.ModelList = LookupList
                Catch ex As Exception
                    LookupListReply.Success = False
                    LookupListReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    LookupListReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cm)
                    Return LookupListReply
                End Try
            End Using
        End Using

        Return LookupListReply

    End Function


    ''' <summary>
    ''' Reuses the list lookup with a key filter and takes the first match. No match gives a
    ''' successful reply whose Model is Nothing; errors are passed through SetError.
    ''' </summary>
    Public Async Function ActivityGroupLookupItemAsync(ByVal ActivityGroup As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityGroupModel))
        Dim LookupReply As New ServerLKModelReplyContext(Of LKActivityGroupModel)
        Dim tableName As String = If(UseMasterDatabase, "tblActivityGroupMaster", "tblActivityGroup")
        ' Formatting the Guid gives the same lowercase hyphenated text that ToString stored, so
        ' the string comparison in SQL matches.
        Dim modelReply = Await ActivityGroupLookupAsync(String.Format(tableName & ".ActivityGroup = '{0}'", ActivityGroup))
        If modelReply.Success Then
            LookupReply.Model = modelReply.ModelList.FirstOrDefault
        Else
            LookupReply.SetError(modelReply.ErrorContext, "")
        End If

        Return LookupReply

    End Function

    ''' <summary>
    ''' Returns every non-deleted activity group for one faculty. Rows with a null Faculty never
    ''' match the equality test.
    ''' </summary>
    Public Async Function ActivityGroupLookupByFacultyAsync(ByVal Faculty As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityGroupModel))
        Dim tableName As String = If(UseMasterDatabase, "tblActivityGroupMaster", "tblActivityGroup")
        Return Await ActivityGroupLookupAsync(String.Format("{0}.Faculty = '{1}'", tableName, Faculty))

    End Function

    ''' <summary>
    ''' Same pattern as the faculty lookup, filtering on the joined TeacherActivityType key.
    ''' </summary>
    Public Async Function ActivityGroupLookupByTeacherActivityTypeAsync(ByVal TeacherActivityType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityGroupModel))
        Dim tableName As String = If(UseMasterDatabase, "tblActivityGroupMaster", "tblActivityGroup")
        Return Await ActivityGroupLookupAsync(String.Format("{0}.TeacherActivityType = '{1}'", tableName, TeacherActivityType))

    End Function


#End Region

#Region "Query"
    ''' <summary>
    ''' Asks the remote service rather than the local table. Paging is passed as query-style values,
    ''' so Offset 0 with Take 10000 asks for up to the first 10000 rows, with archived ones left out
    ''' by default.
    ''' </summary>
    Public Async Function GetActivityGroupModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ActivityGroupModel))
        Dim Filter As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ActivityGroupModel)("ActivityGroup/GetActivityGroupModelList", Filter).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Fetches one model from the service by key through the base GetModelAsync.
    ''' </summary>
    Public Async Function GetActivityGroupModelAsync(ByVal ActivityGroup As Guid) As Task(Of ServerModelReplyContext(Of ActivityGroupModel))
        Dim Filter As String = $"ActivityGroup={ActivityGroup}"
        Return Await GetModelAsync(Of ActivityGroupModel)("ActivityGroup", Filter).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Server-side equivalent of the local faculty lookup, returning full models instead of lookup
    ''' rows.
    ''' </summary>
    Public Async Function GetActivityGroupModelListByFacultyAsync(ByVal Faculty As Guid) As Task(Of ServerModelListReplyContext(Of ActivityGroupModel))
        Dim Filter As String = $"Faculty={Faculty}"
        Return Await GetModelListAsync(Of ActivityGroupModel)("ActivityGroup/GetActivityGroupModelListByFaculty", Filter).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Server-side list filtered by teacher activity type through its own route.
    ''' </summary>
    Public Async Function GetActivityGroupModelListByTeacherActivityTypeAsync(ByVal TeacherActivityType As Guid) As Task(Of ServerModelListReplyContext(Of ActivityGroupModel))
        Dim Filter As String = $"TeacherActivityType={TeacherActivityType}"
        Return Await GetModelListAsync(Of ActivityGroupModel)("ActivityGroup/GetActivityGroupModelListByTeacherActivityType", Filter).ConfigureAwait(False)

    End Function

#End Region

#Region "Save"
    ''' <summary>
    ''' Sends one model to the server through the base UpdateModelAsync. The model's change tracking
    ''' is cleared only after a successful reply, so a failed save keeps it marked as changed.
    ''' </summary>
    Public Async Function UpdateActivityGroupModelAsync(ByVal ActivityGroupModel As ActivityGroupModel) As Task(Of ServerReplyContext)

        'Update the server copy
        Dim reply = Await UpdateModelAsync("ActivityGroup", ActivityGroupModel).ConfigureAwait(False)
        'If the update was successful then accept the changes so the model can be reused again.
        If reply.Success Then ActivityGroupModel.AcceptAllChanges()

        Return reply

    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted, and resets their tracking on
    ''' success. Unchanged models are not sent and keep their state. Example: with three models of
    ''' which one is modified, just that one is sent and accepted.
    ''' </summary>
    Public Async Function UpdateActivityGroupModelListAsync(ByVal ActivityGroupModels As List(Of ActivityGroupModel)) As Task(Of ServerReplyContext)
        'Return a successful reply if there is no data to save
        If ActivityGroupModels.Count > 0 Then
            ' Uses Or rather than OrElse, so both flags are evaluated for each model; the result
            ' is the same because both are plain Boolean checks.
            Dim SaveModels = (From m In ActivityGroupModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            'Update changed items
            Dim reply = Await UpdateModelListAsync("ActivityGroup", SaveModels).ConfigureAwait(False)

            'Only accept the changes if the update was successful.
            If reply.Success Then
                For Each ActivityGroupModel In SaveModels
                    ActivityGroupModel.AcceptAllChanges()
                Next
            End If

            ' When models exist but none has changed, an empty SaveModels list is still passed to
            ' UpdateModelListAsync, and its reply is returned.
            Return reply

        Else
            Return New ServerReplyContext

        End If
    End Function

#End Region

#Region "Sync"
    ''' <summary>
    ''' Pages through server records changed since LastSyncDateTime for one customer and owner. The
    ''' split mode is passed unchanged to the base GetToSyncAsync. The results are the models that
    ''' UpdateActivityGroupListToSyncAsync can then write locally.
    ''' </summary>
    Public Async Function GetActivityGroupToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityGroupModel))
        Return Await GetToSyncAsync(Of ActivityGroupModel)("ActivityGroup", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

#End Region


End Class
