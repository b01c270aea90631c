' Keeps a local SQLite copy of prospectus–venue link rows alongside a remote service, and passes
' list, single-item and update requests on to that service through inherited helpers. Every local
' method first calls ValidateLocalTable, which creates or rebuilds tblProspectusVenue (or
' tblProspectusVenueMaster when the Master flag is set), records its version in tblSyncTables, and
' adds the name to LocalDatabase.ValidatedObjectList so later calls skip the check. The sync
' methods write server rows with an insert-or-update loop and handle deletions either by removing
' rows or by setting RecordDeleted. The lookup methods read rows that are not flagged deleted back
' through ReadLookup. RecordInSync decides whether a written row is stamped as matching the server
' or as carrying a pending local change.
Imports System.Data.Common
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text
Public Class ProspectusVenueProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Parameterless constructor; APIKey keeps whatever value the base class gives it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property; nothing else is set up here.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "LocalDatabase"
    ''' <summary>
    ''' Returns True when the table already existed at CurrentVersionNo, and False when it was just
    ''' created or rebuilt. Success is False only when the version read, the existence check, the
    ''' drop or a create statement fails. The Boolean is passed on to GetToSyncAsync, so keep its
    ''' meaning if this method changes.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Starts as True, meaning the table is usable as it stands. Failure paths replace or flag
        ' this reply, and only a completed create or rebuild sets it to False.
        Dim ReplyObject = New ServerObjectReplyContext(Of Boolean) With {
           .ReplyObject = True
         }

        ' The same schema exists under two names. Every method in this class repeats this suffix
        ' rule, so a table built for one flag value is never read or written through the other.
        Dim ObjName As String = "tblProspectusVenue"

        If (UseMasterDatabase = True) Then
            ObjName &= "Master"
        End If

        ' Once a name is in ValidatedObjectList, the method returns the default True reply without
        ' querying the database at all. This holds even if the table was altered elsewhere since
        ' then.
        If LocalDatabase.ValidatedObjectList.Contains(ObjName) = False Then

            ' Set Current Version No
            Dim CurrentVersionNo = 1
            ' The stored version is read before anything else. A value of -1 is later treated as
            ' "no row in tblSyncTables yet", which picks INSERT rather than UPDATE for the version
            ' record.
            Dim VersionNoCR = LocalDatabase.GetLocalObjectVersionNo(ObjName)
            If VersionNoCR.Success = False Then
                ' The failed version lookup is carried over with its error and a False payload,
                ' and nothing in the database has been touched yet.
                ReplyObject = VersionNoCR.asServerObjectReplyContext(False)
                Return ReplyObject
            End If
            Dim LocalVersionNo = VersionNoCR.ReplyObject

            ' Get Current Table Reference if Exists
            Dim TableExistsReply = LocalDatabase.TableExists(ObjName)
            ' The TableExists reply is returned as it is; it already has the Boolean payload type
            ' this method returns.
            If TableExistsReply.Success = False Then
                Return TableExistsReply
            End If

            ' Rebuilds when either test fails. Example: stored version 0 with the table present
            ' gives drop, create, indexes and an UPDATE of the version to 1. Stored -1 with no
            ' table gives create, indexes and an INSERT of version 1.
            If LocalVersionNo <> CurrentVersionNo OrElse TableExistsReply.ReplyObject = False Then

                ' The drop only runs when the table exists, since a plain DROP TABLE on a missing
                ' table fails in SQLite. A rebuild discards every local row the table held.
                If TableExistsReply.ReplyObject = True Then
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjName & "")
                    If DropReply.Success = False Then
                        ReplyObject.Success = False
                        ReplyObject.ErrorContext = DropReply.ErrorContext
                        Return ReplyObject
                    End If
                End If

                ' GUID keys are stored as text; ReadLookup turns them back into Guids with
                ' Guid.Parse. RecordDeleted is NOT NULL, so every insert must supply it, which is
                ' why cmdInsert writes a literal 0.
                Dim tSQL = New StringBuilder()
                tSQL.AppendLine("CREATE TABLE " & ObjName & "(")
                tSQL.AppendLine("  [ProspectusVenue] [text]  Not NULL Primary Key, ")
                tSQL.AppendLine("  [Prospectus] [text]  Not NULL, ")
                tSQL.AppendLine("  [VenueID] [text]  Not NULL, ")
                tSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                tSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                tSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(tSQL.ToString)
                If CreateReply.Success = False Then
                    ReplyObject.Success = False
                    ReplyObject.ErrorContext = CreateReply.ErrorContext
                    Return ReplyObject
                End If

                tSQL = New StringBuilder()
                ' This index supports the VenueID filter in ProspectusVenueLookupByVenueIDAsync.
                tSQL.AppendLine("CREATE INDEX " & ObjName & "_VenueID On " & ObjName & " (VenueID)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(tSQL.ToString)
                If CreateReply.Success = False Then
                    ReplyObject.Success = False
                    ReplyObject.ErrorContext = CreateReply.ErrorContext
                    Return ReplyObject
                End If

                tSQL = New StringBuilder()
                ' This index supports the Prospectus filter and the default Prospectus sort used
                ' by the lookups.
                tSQL.AppendLine("CREATE INDEX " & ObjName & "_Prospectus On " & ObjName & " (Prospectus)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(tSQL.ToString)
                If CreateReply.Success = False Then
                    ReplyObject.Success = False
                    ReplyObject.ErrorContext = CreateReply.ErrorContext
                    Return ReplyObject
                End If

                ' -1 means no version row exists, so one is inserted; otherwise the existing row
                ' is moved to CurrentVersionNo. If this write fails after the table was built, the
                ' name is not cached, so the next call sees the old version again and rebuilds.
                If LocalVersionNo = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & ObjName & "'," & CurrentVersionNo & ")")
                    If CreateReply.Success = False Then
                        ReplyObject.Success = False
                        ReplyObject.ErrorContext = CreateReply.ErrorContext
                        Return ReplyObject
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNo & " where TableName = '" & ObjName & "'")
                    If CreateReply.Success = False Then
                        ReplyObject.Success = False
                        ReplyObject.ErrorContext = CreateReply.ErrorContext
                        Return ReplyObject
                    End If
                End If

                ' Reached only after the drop (when needed), the create, both indexes and the
                ' version row all succeeded.
                ReplyObject.ReplyObject = False
            End If

            ' The name is added only at the end. Every failure above returns before this point, so
            ' the next call repeats the whole check.
            LocalDatabase.ValidatedObjectList.Add(ObjName & "")
        End If

        Return ReplyObject

    End Function


    ''' <summary>
    ''' Maps one reader row to a lookup model using only the three key columns; RecordDeleted and
    ''' the two date columns are ignored. Guid.Parse throws on text that is not a GUID, and every
    ''' caller here runs it inside a Try that turns the exception into a failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKProspectusVenueModel
        Dim Ret As New LKProspectusVenueModel With {
           .ProspectusVenue = Guid.Parse(CStr(sdr("ProspectusVenue"))),
           .Prospectus = Guid.Parse(CStr(sdr("Prospectus"))),
           .VenueID = Guid.Parse(CStr(sdr("VenueID")))
         }

        Return Ret
    End Function

    ''' <summary>
    ''' Gives only the SELECT with no WHERE. Callers append filters that name the table explicitly,
    ''' so they must use the same Master suffix they passed here.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim ObjName As String = "tblProspectusVenue"

        If UseMasterDatabase = True Then
            ObjName &= "Master"
        End If

        Return "Select * from " & ObjName & ""
    End Function

#End Region


    ''' <summary>
    ''' Paging values go to the service as a query string. Example: IncludeArchive False, Offset 0,
    ''' Take 50 gives "IncludeArchive=False&amp;Offset=0&amp;Take=50", because String.Format writes
    ''' Booleans as True or False.
    ''' </summary>
    Public Async Function GetProspectusVenueListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer,
                                                      Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusVenueModel))
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ProspectusVenueModel)("ProspectusVenue/GetProspectusVenueListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the bare "ProspectusVenue" route with the key as its only parameter, unlike the list
    ''' calls, which name the server method in the route.
    ''' </summary>
    Public Async Function GetProspectusVenueAsync(ProspectusVenue As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ProspectusVenueModel))
        Dim Params As String = String.Format("ProspectusVenue={0}", ProspectusVenue)
        Return Await GetAsync(Of ProspectusVenueModel)("ProspectusVenue", Params, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Server-side filter by venue; it does not touch the local SQLite table.
    ''' </summary>
    Public Async Function GetProspectusVenueByVenueIDAsync(VenueID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusVenueModel))

        Dim Params As String = String.Format("VenueID={0}", VenueID)
        Return Await GetListAsync(Of ProspectusVenueModel)("ProspectusVenue/GetProspectusVenueByVenueIDAsync", Params, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Server-side filter by prospectus; it does not touch the local SQLite table.
    ''' </summary>
    Public Async Function GetProspectusVenueByProspectusAsync(Prospectus As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusVenueModel))

        Dim Params As String = String.Format("Prospectus={0}", Prospectus)
        Return Await GetListAsync(Of ProspectusVenueModel)("ProspectusVenue/GetProspectusVenueByProspectusAsync", Params, UseMaster).ConfigureAwait(False)

    End Function

    '****************************************************************************
    '****************************************************************************
    '  C U D
    '****************************************************************************
    '****************************************************************************
    Public Async Function UpdateProspectusVenueAsync(ProspectusVenueModel As ProspectusVenueModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Change tracking is cleared only when the server reports success. A failed update leaves
        ' the model marked as changed, so a retry sends it again.
        Dim cmd = Await UpdateAsync(Of ProspectusVenueModel)("ProspectusVenue", ProspectusVenueModel, UseMaster).ConfigureAwait(False)
        If cmd.Success = True Then
            ProspectusVenueModel.AcceptAllChanges()
        End If

        Return cmd
    End Function

    Public Async Function UpdateProspectusVenueListAsync(ProspectusVenueModels As List(Of ProspectusVenueModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim RetCR As ServerReplyContext

        ' An empty input list never reaches the server. The reply is a freshly built
        ' ServerReplyContext with whatever defaults that type has.
        If ProspectusVenueModels.Count > 0 Then
            Dim rm As List(Of ProspectusVenueModel)
            ' Only added, modified or deleted models are sent, and only those have their tracking
            ' reset. Unchanged models in the input are left as they are.
            rm = (From m In ProspectusVenueModels
                             Where m.IsAddedOrModified() Or m.IsDeleted()).ToList
            RetCR = Await UpdateListAsync(Of ProspectusVenueModel)("ProspectusVenue", rm, UseMaster).ConfigureAwait(False)
            If RetCR.Success = True Then
                For Each m In rm
                    m.AcceptAllChanges()
                Next
            End If

        Else

            RetCR = New ServerReplyContext()

        End If

        Return RetCR
    End Function


#Region "Sync Methods"

    ''' <summary>
    ''' Validation runs first, because its Boolean, True when the table already existed at the
    ''' current version, is passed straight to GetToSyncAsync. A validation error is copied into an
    ''' empty list reply instead.
    ''' </summary>
    Public Async Function GetProspectusVenueToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncProspectusVenueModel))

        Const MethodBaseName As String = "GetProspectusVenueToSyncAsync(ByVal LastSyncDateTime As DateTime)"

        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        If vReply.Success = True Then
            Return Await GetToSyncAsync(Of syncProspectusVenueModel)("ProspectusVenue", vReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim Ret As New ServerLKModelListReplyContext(Of syncProspectusVenueModel)
            Ret.SetError(vReply.ErrorContext, "")
            Return Ret
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so inserts and updates follow exactly the same
    ''' path as the list version.
    ''' </summary>
    Public Async Function UpdateProspectusVenueToSyncAsync(RecordInSync As Boolean, syncProspectusVenueModel As syncProspectusVenueModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim syncProspectusVenueModels = New List(Of syncProspectusVenueModel)
        syncProspectusVenueModels.Add(syncProspectusVenueModel)

        Dim cmdReply As ServerReplyContext

        cmdReply = Await UpdateProspectusVenueListToSyncAsync(RecordInSync, syncProspectusVenueModels, UseMasterDatabase)
        Return cmdReply
    End Function

    ''' <summary>
    ''' Writes server rows locally as upserts. The existence query, the UPDATE and the INSERT are
    ''' built once and reused for each model, with their parameters cleared on every pass. The table
    ''' name is concatenated in, while the values go in as parameters.
    ''' </summary>
    Public Async Function UpdateProspectusVenueListToSyncAsync(RecordInSync As Boolean, syncProspectusVenueModels As List(Of syncProspectusVenueModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Const MethodBaseName As String = "UpdateProspectusVenueListToSyncAsync(ModifiedSince As DateTime, ProspectusVenueModels As List(Of syncProspectusVenueModel))"
        Dim cmd As SqliteCommand
        Dim cmdInsert As SqliteCommand
        Dim cmdUpdate As SqliteCommand
        Dim cmdReply As ServerReplyContext

        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        If vReply.Success = False Then
            Return vReply.ToServerReplyContext()
        End If
        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If


        ' The existence check selects by primary key, so it returns at most one row.
        cmd = New SqliteCommand("Select [ProspectusVenue] from " & ObjListName & " where ProspectusVenue = @ProspectusVenue", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text

        cmdUpdate = New SqliteCommand("Update " & ObjListName & " Set " & "[ProspectusVenue] = @ProspectusVenue,[Prospectus] = @Prospectus,[VenueID] = @VenueID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" & " Where  [ProspectusVenue]= @ProspectusVenue", LocalDatabase.LocalDatabaseConnection)
        cmdUpdate.CommandType = CommandType.Text

        cmdInsert = New SqliteCommand("Insert into " & ObjListName & "([ProspectusVenue],[Prospectus],[VenueID],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProspectusVenue,@Prospectus,@VenueID,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmdInsert.CommandType = CommandType.Text

        cmdReply = New ServerReplyContext()
        Try

            For Each m In syncProspectusVenueModels
                Dim RecordExists As Boolean = False

                ' Check to see if the row is existing or new
                If LocalDatabase.IsNewDatabase = True Then
                    RecordExists = False
                Else

                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@ProspectusVenue", m.ProspectusVenue.ToString)

                    Try
                        ' Any row read sets RecordExists. The reader is disposed before the UPDATE
                        ' or INSERT runs on the same connection.
                        Using sdr = Await cmd.ExecuteReaderAsync()
                            While sdr.Read()
                                RecordExists = True
                            End While
                        End Using

                    Catch ex As Exception
                        ' A failed existence query ends the method at once, and the Finally block
                        ' still disposes all three commands. Rows written earlier in the loop stay
                        ' in the table, since no transaction wraps the loop here.
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return cmdReply

                    End Try

                End If
                If RecordExists = True Then
                    cmdUpdate.Parameters.Clear()

                    Try
                        cmdUpdate.Parameters.AddWithValue("@ProspectusVenue", m.ProspectusVenue.ToString)
                        cmdUpdate.Parameters.AddWithValue("@Prospectus", m.Prospectus.ToString)
                        cmdUpdate.Parameters.AddWithValue("@VenueID", m.VenueID.ToString)

                        ' RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime
                        ' with now, marking the row as matching the server. False stamps
                        ' ModifiedDateTime with now and keeps the model's own LastSyncDateTime.
                        ' Times are local and stored as "yyyy-MM-dd HH:mm" text, so 14:05:59 is
                        ' saved as 14:05.
                        If RecordInSync = True Then
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If

                        ' The UPDATE does not set RecordDeleted, so a row already flagged deleted
                        ' stays flagged after being updated.
                        Await cmdUpdate.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        Return cmdReply

                    End Try

                Else
                    Try
                        cmdInsert.Parameters.Clear()
                        cmdInsert.Parameters.AddWithValue("@ProspectusVenue", m.ProspectusVenue.ToString)
                        cmdInsert.Parameters.AddWithValue("@Prospectus", m.Prospectus.ToString)
                        cmdInsert.Parameters.AddWithValue("@VenueID", m.VenueID.ToString)

                        ' Follows the same RecordInSync stamping rule as the UPDATE branch, so a
                        ' row gets the same dates whether it was new or already present.
                        If RecordInSync = True Then
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If

                        Await cmdInsert.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        cmdReply.Success = False
                        cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                        ' An insert failure leaves the loop rather than returning. The failure
                        ' reply then reaches the final Return, with later models unwritten and
                        ' earlier ones kept.
                        Exit For

                    End Try

                End If

            Next

        Catch ex As Exception
            ' Catches errors outside the inner Try blocks, such as building the existence query
            ' parameters. It records the connection string instead of a command.
            cmdReply.Success = False
            cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            cmdReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString

        Finally
            ' Runs on every path out of the Try, including the early Returns inside the loop.
            cmd.Dispose()
            cmdInsert.Dispose()
            cmdUpdate.Dispose()
        End Try

        Return cmdReply

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, so the row
    ''' stays in the table while every lookup here, which filters on RecordDeleted = 0, stops
    ''' returning it. A key with no matching row changes nothing and is not reported as a failure.
    ''' </summary>
    Public Async Function DeleteProspectusVenueToSyncAsync(RecordInSync As Boolean, ProspectusVenue As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Const MethodBaseName As String = "DeleteProspectusVenueToSyncAsync(ModifiedSinceDate As Date, ProspectusVenue As Guid)"

        Dim cmd As SqliteCommand
        Dim cmdReply As ServerReplyContext

        Dim vReply = ValidateLocalTable(UseMasterDatabase)

        If vReply.Success = False Then
            Return vReply.ToServerReplyContext()
        End If

        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If

        cmdReply = New ServerReplyContext()

        If RecordInSync = True Then

            cmd = New SqliteCommand("Delete from " & ObjListName & " where [ProspectusVenue] = @ProspectusVenue", LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@ProspectusVenue", ProspectusVenue.ToString)
                Await cmd.ExecuteNonQueryAsync()

            Catch ex As Exception
                cmdReply.Success = False
                cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

            Finally
                cmd.Dispose()
            End Try
        Else

            ' This soft delete leaves ModifiedDateTime and LastSyncDateTime as they were.
            cmd = New SqliteCommand("Update " & ObjListName & " Set RecordDeleted = 1 where [ProspectusVenue] = @ProspectusVenue", LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@ProspectusVenue", ProspectusVenue.ToString)
                Await cmd.ExecuteNonQueryAsync()

            Catch ex As Exception
                cmdReply.Success = False
                cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

            Finally
                cmd.Dispose()

            End Try
        End If

        Return cmdReply

    End Function

    ''' <summary>
    ''' The list form of DeleteProspectusVenueToSyncAsync, using the same hard or soft rule. All
    ''' keys go into a single IN clause, so the rows are handled by one statement.
    ''' </summary>
    Public Async Function DeleteProspectusVenueListToSyncAsync(RecordInSync As Boolean, syncProspectusVenueGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Const MethodBaseName As String = "DeleteProspectusVenueListToSyncAsync(ModifiedSinceDate As Date, List(Of Guid) syncProspectusVenueGuids)"

        Dim cmd As SqliteCommand
        Dim cmdReply As ServerReplyContext

        Dim vReply = ValidateLocalTable(UseMasterDatabase)
        If vReply.Success = False Then
            Return vReply.ToServerReplyContext()
        End If
        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If

        ' Builds the IN list as quoted text. Example: two GUIDs a and b give "'a','b'", using
        ' Guid.ToString, the same form the sync writes store.
        Dim ModelGuidList As String = ""
        For Each m In syncProspectusVenueGuids
            If ModelGuidList <> "" Then
                ModelGuidList &= ","
            End If
            ModelGuidList &= "'" & m.ToString & "'"
        Next


        cmdReply = New ServerReplyContext()

        ' The whole list is deleted or flagged in one statement, so a failure leaves none of the
        ' listed rows changed by this call.
        If RecordInSync = True Then

            cmd = New SqliteCommand("Delete from " & ObjListName & " where [ProspectusVenue] In (" & ModelGuidList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Await cmd.ExecuteNonQueryAsync()

            Catch ex As Exception
                cmdReply.Success = False
                cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

            Finally
                cmd.Dispose()

            End Try
        Else

            cmd = New SqliteCommand("Update " & ObjListName & " Set RecordDeleted = 1 where [ProspectusVenue] In (" & ModelGuidList & ")", LocalDatabase.LocalDatabaseConnection)

            Try
                cmd.CommandType = CommandType.Text
                Await cmd.ExecuteNonQueryAsync()

            Catch ex As Exception
                cmdReply.Success = False
                cmdReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                cmdReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

            Finally
                cmd.Dispose()
            End Try

        End If

        Return cmdReply

    End Function

#End Region

    '****************************************************************************
    '****************************************************************************
    '  L O O K U P
    '****************************************************************************
    '****************************************************************************

    Public Async Function ProspectusVenueLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKProspectusVenueModel))
        ' Caller text in Predicate is inserted as SQL inside parentheses and ANDed with the
        ' deleted-row filter. Example: "VenueID = 'x'" gives "Select * from tblProspectusVenue
        ' where (VenueID = 'x') and tblProspectusVenue.RecordDeleted = 0 order by
        ' tblProspectusVenue.Prospectus".
        Const MethodBaseName As String = "ProspectusVenueLookupAsync"
        Dim ReplyObject = New ServerLKModelListReplyContext(Of LKProspectusVenueModel)

        ' The validation result is checked only after the table name is built. When it failed, the
        ' query is skipped and its error is copied into the reply.
        Dim vtReply = ValidateLocalTable(UseMasterDatabase)

        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If

        If vtReply.Success = True Then
            Dim PredicateText As String = ""
            ' A non-empty sort order from the base class replaces the default Prospectus ordering.
            ' It is appended as raw SQL, so it must start with "order by".
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & ObjListName & ".Prospectus"
            PredicateText = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                PredicateText &= " where " & ObjListName & ".RecordDeleted = 0 " & SortOrder
            Else
                PredicateText &= " where (" & Predicate & ") and " & ObjListName & ".RecordDeleted = 0 " & SortOrder
            End If

            Dim cmd As New SqliteCommand(PredicateText, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync()
                    While sdr.Read()
                        ReplyObject.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using

            Catch ex As Exception
                ReplyObject.Success = False
                ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

            Finally
                cmd.Dispose()
            End Try
        Else
            ReplyObject.Success = False
            ReplyObject.ErrorContext = vtReply.ErrorContext
        End If

        Return ReplyObject
    End Function

    ''' <summary>
    ''' Returns at most one lookup model, because ProspectusVenue is the primary key. When no row
    ''' matches or the row is flagged deleted, Model is never assigned and the reply is not marked
    ''' as failed.
    ''' </summary>
    Public Async Function ProspectusVenueLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKProspectusVenueModel))

        Dim vtReply = ValidateLocalTable(UseMasterDatabase)

        If vtReply.Success = False Then
            Return New ServerLKModelReplyContext(Of LKProspectusVenueModel) With {.Success = False, .ErrorContext = vtReply.ErrorContext}
        End If

        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If

        Dim ReplyObject = New ServerLKModelReplyContext(Of LKProspectusVenueModel)

        Dim cmd As SqliteCommand
        ' The key is compared as text, so it has to match the format the sync writes store. Both
        ' sides use Guid.ToString, which gives the hyphenated form.
        cmd = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where ProspectusVenue = '{0}' and " & ObjListName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

        Try
            cmd.CommandType = CommandType.Text
            Using sdr = Await cmd.ExecuteReaderAsync()
                While sdr.Read()
                    ' The loop would keep the last row, but the primary key limits the result to
                    ' one row.
                    ReplyObject.Model = ReadLookup(sdr)
                End While
            End Using

            ' Returning inside Try still runs the Finally block, so the command is disposed on
            ' success too.
            Return ReplyObject

        Catch ex As Exception
            ReplyObject.Success = False
            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            Return ReplyObject

        Finally
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Local-table filter by venue. A validation failure returns an empty list reply that carries
    ''' the copied error.
    ''' </summary>
    Public Async Function ProspectusVenueLookupByVenueIDAsync(VenueID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusVenueModel))
        Const MethodBaseName As String = "ProspectusVenueLookupByVenueIDAsync"
        Dim ReplyObject = New ServerModelListReplyContext(Of LKProspectusVenueModel)
        Dim vtReply = ValidateLocalTable(UseMasterDatabase)

        If vtReply.Success = False Then
            ReplyObject.Success = False
            ReplyObject.ErrorContext = vtReply.ErrorContext
            Return ReplyObject
        End If

        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If
        Dim PredicateText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & ObjListName & ".Prospectus"
        PredicateText = LookupSQL(UseMasterDatabase)
        ' The '{0}' placeholder is filled by the String.Format call below with VenueID in the same
        ' hyphenated text form that the sync methods store.
        PredicateText &= " where " & ObjListName & ".VenueID = '{0}' and " & ObjListName & ".RecordDeleted=0 " & SortOrder

        Dim cmd As New SqliteCommand(String.Format(PredicateText, VenueID), LocalDatabase.LocalDatabaseConnection)
        Try
            cmd.CommandType = CommandType.Text
            Using sdr = Await cmd.ExecuteReaderAsync()
                While sdr.Read()
                    ReplyObject.ModelList.Add(ReadLookup(sdr))
                End While
            End Using

        Catch ex As Exception
            ReplyObject.Success = False
            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

        Finally
            cmd.Dispose()
        End Try

        Return ReplyObject
    End Function

    ''' <summary>
    ''' Local-table filter by prospectus. Every returned row has the same Prospectus, so the default
    ''' sort does not order them among themselves.
    ''' </summary>
    Public Async Function ProspectusVenueLookupByProspectusAsync(Prospectus As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKProspectusVenueModel))
        Const MethodBaseName As String = "ProspectusVenueLookupByProspectusAsync"
        Dim ReplyObject = New ServerModelListReplyContext(Of LKProspectusVenueModel)
        Dim vtReply = ValidateLocalTable(UseMasterDatabase)

        If vtReply.Success = False Then
            ReplyObject.Success = False
            ReplyObject.ErrorContext = vtReply.ErrorContext
            Return ReplyObject
        End If

        Dim ObjListName As String = "tblProspectusVenue"
        If UseMasterDatabase = True Then
            ObjListName &= "Master"
        End If
        Dim PredicateText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & ObjListName & ".Prospectus"
        PredicateText = LookupSQL(UseMasterDatabase)
        ' Built the same way as the by-venue query, with the filter on Prospectus. The '{0}'
        ' placeholder is filled by String.Format below.
        PredicateText &= " where " & ObjListName & ".Prospectus = '{0}' and " & ObjListName & ".RecordDeleted=0 " & SortOrder

        Dim cmd As New SqliteCommand(String.Format(PredicateText, Prospectus), LocalDatabase.LocalDatabaseConnection)
        Try
            cmd.CommandType = CommandType.Text
            Using sdr = Await cmd.ExecuteReaderAsync()
                While sdr.Read()
                    ReplyObject.ModelList.Add(ReadLookup(sdr))
                End While
            End Using

        Catch ex As Exception
            ReplyObject.Success = False
            ReplyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
            ReplyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

        Finally
            ' The command is disposed on every path; the reader was already closed by its Using
            ' block.
            cmd.Dispose()
        End Try

        Return ReplyObject
    End Function

End Class
