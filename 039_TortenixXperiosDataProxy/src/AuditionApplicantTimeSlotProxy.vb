' Keeps a local SQLite table of audition applicant time slot links in step with a remote service,
' and reads it back as lookup models. The inherited UseMasterDatabase flag, set by the
' constructors, switches every local statement between the plain table name and the same name with
' "Master" appended. ValidateLocalTable rebuilds that table when its stored version or existence
' check fails, and the sync and lookup statements here assume the table it creates is in place.
' The sync methods upsert or delete rows inside a transaction. Lookups hide rows whose
' RecordDeleted is 1, and the server methods turn arguments into query strings for inherited
' remote helpers.
Imports System.Web
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' The settings these constructors assign, and the helpers the methods call such as
''' GetModelListAsync and GetLookupListSortOrder, come from TortenixBaseProxy.
''' </summary>
Public Class AuditionApplicantTimeSlotProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Leaves every inherited setting at its default, including the API key.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the
    ''' two overloads differ when the flag is omitted.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no API key, so it relies on whatever the base class supplies.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Sync Methods"

    ''' <summary>
    ''' The reply is True when the table already existed at the expected version, and False when it
    ''' was dropped and recreated. Success is False when the version check, existence check, drop or
    ''' create fails. For example, a stored version of 0 against tableVersionNo 1 drops the table,
    ''' runs the create statements and returns False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim objReply = New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }
        ' Must match the name the lookup and sync methods build, or validation and use would
        ' target different tables.
        Dim tableName As String = "tblAuditionApplicantTimeSlot"
        If UseMasterDatabase Then tableName &= "Master"
        Using conn As New DatabaseConnection()

            ' Schema version this code expects; any local copy whose stored version differs from
            ' it is dropped and recreated, losing its rows.
            Dim tableVersionNo As Integer = 1

            '--check to see if the local table version and the server table version match
            Dim localVN = LocalDatabase.GetLocalObjectVersionNo(tableName, conn.Connection)
            ' The version read comes first, so a failure there stops validation before the
            ' existence check runs.
            If Not localVN.Success Then
                objReply = localVN.AsServerObjectReplyContext(Of Boolean)(False)
                Return objReply
            End If

            Dim tableExistsReply = LocalDatabase.TableExists(tableName, conn.Connection)

            If Not tableExistsReply.Success Then
                ' Returned as-is because it is already a Boolean reply, so the caller receives its
                ' error context unchanged.
                Return tableExistsReply
            End If

            ' Two cases lead to a rebuild: a version mismatch, or a missing table. A missing table
            ' skips the drop and only runs the create statements.
            If localVN.ReplyObject <> tableVersionNo OrElse Not tableExistsReply.ReplyObject Then
                '--if the table exists and the version numbers don't match then drop the existing table
                If tableExistsReply.ReplyObject Then
                    ' Dropping first lets the create statements build the new schema. Every local
                    ' row in the table is discarded.
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", conn.Connection)
                    If Not dropReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = dropReply.ErrorContext
                        Return objReply
                    End If
                End If
                ' The model can return several statements, which run in order. The loop stops at
                ' the first failure, and because no transaction wraps them, statements that
                ' already ran stay applied.
                Dim createSQLs = AuditionApplicantTimeSlotModel.GetCreateSQLite(UseMasterDatabase)
                For Each createSQL In createSQLs
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(createSQL, conn.Connection)
                    If Not createReply.Success Then
                        objReply.Success = False
                        objReply.ErrorContext = createReply.ErrorContext
                        Return objReply
                    End If
                Next
                objReply.ReplyObject = False 'False means the table has been dropped and created again
            End If

        End Using
        ' Still True here when no rebuild was needed.
        Return objReply
    End Function

    ''' <summary>
    ''' Shared so any open reader over this table can use it. Each of the three columns is parsed
    ''' with Guid.Parse, so a null or malformed value throws, and
    ''' AuditionApplicantTimeSlotLookupAsync turns that exception into a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAuditionApplicantTimeSlotModel
        Dim AuditionApplicantTimeSlot As New LKAuditionApplicantTimeSlotModel()
        AuditionApplicantTimeSlot.AuditionApplicantTimeSlot = Guid.Parse(sdr("AuditionApplicantTimeSlot"))
        AuditionApplicantTimeSlot.AuditionTimeSlot = Guid.Parse(sdr("AuditionTimeSlot"))
        AuditionApplicantTimeSlot.AuditionApplicant = Guid.Parse(sdr("AuditionApplicant"))

        Return AuditionApplicantTimeSlot
    End Function

    ''' <summary>
    ''' Returns only the bare select. AuditionApplicantTimeSlotLookupAsync appends the where clause
    ''' and the sort order to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblAuditionApplicantTimeSlot"
        If UseMasterDatabase Then tableName &= "Master"

        Return "Select * from " & tableName & ""
    End Function

    ''' <summary>
    ''' Calls the remote service, not the local table. Both dates go to UTC and are written in ISO
    ''' 8601 with milliseconds and a trailing Z. The quoted separators stay literal whatever the
    ''' culture, so a StartDate of 09:30 local time, in a zone one hour ahead of UTC, is sent as
    ''' 08:30:00.000Z. A Date already of Utc kind is sent unchanged.
    ''' </summary>
    Public Async Function SelectTimeSlotsByDateRangeAsync(ByVal PupilID As Guid, ByVal StartDate As Date, ByVal UptoDate As Date) As Task(Of ServerModelListReplyContext(Of AuditionApplicantTimeSlot_SelectTimeSlotsByDateRangeModel))
        Dim parameters = $"PupilID={PupilID}&StartDate={StartDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&UptoDate={UptoDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}"
        Return Await GetModelListAsync(Of AuditionApplicantTimeSlot_SelectTimeSlotsByDateRangeModel)("AuditionApplicantTimeSlot/SelectTimeSlotsByDateRange", parameters).ConfigureAwait(False)
    End Function
#End Region

#Region "Sync Methods"

    ''' <summary>
    ''' Pages the changes since LastSyncDateTime through the inherited GetToSyncAsync, using Offset
    ''' and Take. This type is passed as the model and "AuditionApplicantTimeSlot" as the route.
    ''' </summary>
    Public Async Function GetAuditionApplicantTimeSlotToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionApplicantTimeSlotModel))
        Return Await GetToSyncAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it follows the same upsert and transaction path
    ''' as a batch.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantTimeSlotToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionApplicantTimeSlotModel As AuditionApplicantTimeSlotModel) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionApplicantTimeSlotListToSyncAsync(RecordInSync, New List(Of AuditionApplicantTimeSlotModel) From {AuditionApplicantTimeSlotModel})
    End Function

    ''' <summary>
    ''' For each model, the key is looked up first and the row is then updated if it exists or
    ''' inserted if not, all in one transaction opened with deferred set to True. Any failure
    ''' returns at once. The transaction is then disposed without a commit, so Microsoft.Data.Sqlite
    ''' rolls back every row written earlier in the batch.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantTimeSlotListToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionApplicantTimeSlotModels As List(Of AuditionApplicantTimeSlotModel)) As Task(Of ServerReplyContext)
        Dim objReply As New ServerReplyContext()
        Dim tableName As String = "tblAuditionApplicantTimeSlot"
        If UseMasterDatabase Then tableName &= "Master"
        Using conn As New DatabaseConnection()
            Using trans = conn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, with their
                ' parameters reset on each pass.
                Dim selectCmd As New SqliteCommand("Select [AuditionApplicantTimeSlot] from " & tableName & " where AuditionApplicantTimeSlot = @AuditionApplicantTimeSlot", conn.Connection, trans)
                selectCmd.CommandType = CommandType.Text
                ' The key column is also set to its own value, so the same parameter serves both
                ' the Set and the Where clause.
                Dim updateCmd As New SqliteCommand("Update " & tableName & " Set [AuditionApplicantTimeSlot] = @AuditionApplicantTimeSlot,[AuditionTimeSlot] = @AuditionTimeSlot,[AuditionApplicant] = @AuditionApplicant,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionApplicantTimeSlot]= @AuditionApplicantTimeSlot", conn.Connection, trans)
                updateCmd.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0, so the lookup methods show them.
                Dim insertCmd As New SqliteCommand("Insert into " & tableName & "([AuditionApplicantTimeSlot],[AuditionTimeSlot],[AuditionApplicant],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionApplicantTimeSlot,@AuditionTimeSlot,@AuditionApplicant,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, trans)
                insertCmd.CommandType = CommandType.Text
                Try
                    For Each model In AuditionApplicantTimeSlotModels
                        Dim recordExists As Boolean = False
                        ' Clearing is needed because the command is reused, and adding the same
                        ' parameter name again would leave duplicates.
                        selectCmd.Parameters.Clear()
                        selectCmd.Parameters.AddWithValue("@AuditionApplicantTimeSlot", model.AuditionApplicantTimeSlot.ToString())
                        Try
                            Using sdr = Await selectCmd.ExecuteReaderAsync()
                                ' Only presence matters: reading at least one row marks the key as
                                ' existing.
                                While sdr.Read()
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            objReply.Success = False
                            ' The error carries the method name plus the documented command text,
                            ' so the failing statement can be traced.
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                            Return objReply
                        End Try

                        If recordExists Then
                            updateCmd.Parameters.Clear()
                            Try
                                updateCmd.Parameters.AddWithValue("@AuditionApplicantTimeSlot", model.AuditionApplicantTimeSlot.ToString())
                                updateCmd.Parameters.AddWithValue("@AuditionTimeSlot", model.AuditionTimeSlot.ToString())
                                updateCmd.Parameters.AddWithValue("@AuditionApplicant", model.AuditionApplicant.ToString())
                                ' When RecordInSync is True, the row is stamped as just synced and
                                ' ModifiedDateTime is cleared to null. Otherwise ModifiedDateTime
                                ' gets the current time and LastSyncDateTime keeps the model's own
                                ' value. Both times use local time as text down to milliseconds.
                                If RecordInSync Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                ' Matches on the key only, so it rewrites the row found by the
                                ' select above.
                                Await updateCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                objReply.Success = False
                                objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return objReply
                            End Try
                        Else
                            Try
                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@AuditionApplicantTimeSlot", model.AuditionApplicantTimeSlot.ToString())
                                insertCmd.Parameters.AddWithValue("@AuditionTimeSlot", model.AuditionTimeSlot.ToString())
                                insertCmd.Parameters.AddWithValue("@AuditionApplicant", model.AuditionApplicant.ToString())
                                ' Same timestamp rule as the update branch, so inserted and
                                ' updated rows carry the same sync state.
                                If RecordInSync Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                Await insertCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                objReply.Success = False
                                objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                Return objReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Reports the connection string instead of a command, because this catch
                    ' handles failures outside the per-command blocks.
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    objReply.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return objReply
                End Try
                ' Reached only when every model succeeded, so the whole batch is saved together or
                ' not at all.
                trans.Commit()
            End Using
        End Using
        Return objReply
    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise it is only marked
    ''' RecordDeleted = 1, which hides it from the lookups while the row stays in the table.
    ''' </summary>
    Public Async Function DeleteAuditionApplicantTimeSlotToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionApplicantTimeSlot As Guid) As Task(Of ServerReplyContext)
        Dim objReply As New ServerReplyContext()
        Dim tableName As String = "tblAuditionApplicantTimeSlot"
        If UseMasterDatabase Then tableName &= "Master"
        Using conn As New DatabaseConnection()
            Using trans = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Physical removal within the transaction opened above.
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [AuditionApplicantTimeSlot] = @AuditionApplicantTimeSlot", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@AuditionApplicantTimeSlot", AuditionApplicantTimeSlot.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    ' Soft delete; the row keeps its data and timestamps, and only the
                    ' RecordDeleted flag changes.
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AuditionApplicantTimeSlot] = @AuditionApplicantTimeSlot", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@AuditionApplicantTimeSlot", AuditionApplicantTimeSlot.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return objReply
    End Function

    ''' <summary>
    ''' Applies the same hard or soft delete rule as the single-item method, but to every GUID in
    ''' the list with one statement.
    ''' </summary>
    Public Async Function DeleteAuditionApplicantTimeSlotListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionApplicantTimeSlotGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim objReply As New ServerReplyContext()
        Dim tableName As String = "tblAuditionApplicantTimeSlot"
        If UseMasterDatabase Then tableName &= "Master"
        Dim guidList As String = ""
        For Each syncGuid In syncAuditionApplicantTimeSlotGuids
            ' Adds a comma before every element except the first. For two GUIDs a and b, this
            ' builds 'a','b' for the In clause.
            If guidList <> "" Then guidList &= ","
            ' Guid.ToString gives the same hyphenated text the sync methods store, so the text
            ' comparison in the In clause matches stored keys.
            guidList = guidList & "'" & syncGuid.ToString() & "'"
        Next
        Using conn As New DatabaseConnection()
            Using trans = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The list is put straight into the SQL text rather than bound as parameters,
                    ' so the statement length grows with the number of GUIDs.
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [AuditionApplicantTimeSlot] In (" & guidList & ")", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AuditionApplicantTimeSlot] In (" & guidList & ")", conn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            objReply.Success = False
                            objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return objReply
    End Function
#End Region

#Region "Lookup Methods"

    ''' <summary>
    ''' Predicate is a raw SQL fragment, and rows with RecordDeleted 1 are always excluded. With
    ''' Predicate x and no base sort order, the SQL becomes Select * from
    ''' tblAuditionApplicantTimeSlot where (x) and tblAuditionApplicantTimeSlot.RecordDeleted = 0
    ''' order by tblAuditionApplicantTimeSlot.AuditionTimeSlot.
    ''' </summary>
    Public Async Function AuditionApplicantTimeSlotLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantTimeSlotModel))
        Dim objReply As New ServerLKModelListReplyContext(Of LKAuditionApplicantTimeSlotModel)()
        Dim lookupList As New List(Of LKAuditionApplicantTimeSlotModel)()
        Dim tableName As String = "tblAuditionApplicantTimeSlot"
        If UseMasterDatabase Then tableName &= "Master"
        Dim SQL As String = ""
        ' Whatever the base returns is appended raw, so it must include the order by keywords
        ' itself. An empty result falls back to sorting by AuditionTimeSlot.
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by " & tableName & ".AuditionTimeSlot"
        End If
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The parentheses keep an OR inside the predicate from escaping the RecordDeleted
            ' filter.
            SQL = SQL & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
        End If
        Using conn As New DatabaseConnection()
            Using cmd As New SqliteCommand(SQL, conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Each row is mapped by ReadLookup, so a parse error on any row ends the whole
                    ' read in the catch below.
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read()
                            lookupList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    objReply.ModelList = lookupList
                    Return objReply
                Catch ex As Exception
                    objReply.Success = False
                    objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return objReply
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Filters the general lookup on the key and returns the first match. Model is Nothing when no
    ''' row matches or when the row is soft-deleted.
    ''' </summary>
    Public Async Function AuditionApplicantTimeSlotLookupItemAsync(ByVal AuditionApplicantTimeSlot As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionApplicantTimeSlotModel))
        Dim objReply As New ServerLKModelReplyContext(Of LKAuditionApplicantTimeSlotModel)()
        ' The predicate qualifies the column with the table name, so this name must match the one
        ' the lookup builds.
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantTimeSlotMaster", "tblAuditionApplicantTimeSlot")
        ' The GUID is formatted in the same hyphenated form that the sync methods store.
        Dim lookupReply = Await AuditionApplicantTimeSlotLookupAsync(String.Format(tableName & ".AuditionApplicantTimeSlot = '{0}'", AuditionApplicantTimeSlot))
        If lookupReply.Success Then
            objReply.Model = lookupReply.ModelList.FirstOrDefault()
        Else
            ' Copies the lookup's error so the caller sees why the item could not be read.
            objReply.SetError(lookupReply.ErrorContext, "")
        End If
        Return objReply
    End Function

    ''' <summary>
    ''' Returns every visible row for one applicant, ordered like the general lookup.
    ''' </summary>
    Public Async Function AuditionApplicantTimeSlotLookupByAuditionApplicantAsync(ByVal AuditionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantTimeSlotModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantTimeSlotMaster", "tblAuditionApplicantTimeSlot")
        Return Await AuditionApplicantTimeSlotLookupAsync(String.Format("{0}.AuditionApplicant = '{1}'", tableName, AuditionApplicant))
    End Function

    ''' <summary>
    ''' Returns every visible row for one time slot, ordered like the general lookup.
    ''' </summary>
    Public Async Function AuditionApplicantTimeSlotLookupByAuditionTimeSlotAsync(ByVal AuditionTimeSlot As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantTimeSlotModel))
        Dim tableName As String = If(UseMasterDatabase, "tblAuditionApplicantTimeSlotMaster", "tblAuditionApplicantTimeSlot")
        Return Await AuditionApplicantTimeSlotLookupAsync(String.Format("{0}.AuditionTimeSlot = '{1}'", tableName, AuditionTimeSlot))
    End Function
#End Region

#Region "Server Methods"

    ''' <summary>
    ''' Builds the query string from the arguments, so the Boolean is sent as True or False. Take
    ''' defaults to 10000 rows per call.
    ''' </summary>
    Public Async Function GetAuditionApplicantTimeSlotModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel))
        Dim parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot/GetAuditionApplicantTimeSlotModelList", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the bare "AuditionApplicantTimeSlot" route with the key as its only parameter.
    ''' </summary>
    Public Async Function GetAuditionApplicantTimeSlotModelAsync(ByVal AuditionApplicantTimeSlot As Guid) As Task(Of ServerModelReplyContext(Of AuditionApplicantTimeSlotModel))
        Dim parameters As String = String.Format("AuditionApplicantTimeSlot={0}", AuditionApplicantTimeSlot)
        Return Await GetModelAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot", parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantTimeSlotModelListByAuditionApplicantAsync(ByVal AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel))
        Dim parameters As String = String.Format("AuditionApplicant={0}", AuditionApplicant)
        Return Await GetModelListAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot/GetAuditionApplicantTimeSlotModelListByAuditionApplicant", parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantTimeSlotModelListByAuditionTimeSlotAsync(ByVal AuditionTimeSlot As Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel))
        Dim parameters As String = String.Format("AuditionTimeSlot={0}", AuditionTimeSlot)
        Return Await GetModelListAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot/GetAuditionApplicantTimeSlotModelListByAuditionTimeSlot", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset only after the server accepts the update, so a failed call leaves
    ''' the model's changes in place for another attempt.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantTimeSlotModelAsync(ByVal AuditionApplicantTimeSlotModel As AuditionApplicantTimeSlotModel) As Task(Of ServerReplyContext)
        Dim objReply = Await UpdateModelAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot", AuditionApplicantTimeSlotModel).ConfigureAwait(False)
        If objReply.Success Then
            AuditionApplicantTimeSlotModel.AcceptAllChanges()
        End If
        Return objReply
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. A non-empty list with no changes
    ''' still makes the remote call, but with an empty list.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantTimeSlotModelListAsync(ByVal AuditionApplicantTimeSlotModels As List(Of AuditionApplicantTimeSlotModel)) As Task(Of ServerReplyContext)
        If AuditionApplicantTimeSlotModels.Count > 0 Then
            Dim changedModels = AuditionApplicantTimeSlotModels.Where(Function(changedModel) changedModel.IsAddedOrModified() Or changedModel.IsDeleted()).ToList()
            Dim objReply = Await UpdateModelListAsync(Of AuditionApplicantTimeSlotModel)("AuditionApplicantTimeSlot", changedModels).ConfigureAwait(False)
            If objReply.Success Then
                For Each model In changedModels
                    model.AcceptAllChanges()
                Next
            End If
            Return objReply
        Else
            ' An empty input list returns a fresh reply and makes no remote call.
            Return New ServerReplyContext()
        End If
    End Function
#End Region

End Class
