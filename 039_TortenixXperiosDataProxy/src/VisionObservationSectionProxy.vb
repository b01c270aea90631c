' Keeps a local SQLite table of vision observation sections in step with a remote service, and
' reads from that table for lookups. ValidateLocalTable must run before the local methods, because
' it creates the table or rebuilds it when its stored version is not 1. The sync methods then
' upsert rows, or delete or flag them, inside one transaction per call. The lookup methods read
' only rows whose RecordDeleted is 0. The remaining methods pass models to and from the service
' through inherited helpers. Each local method picks the same table name, which gets a "Master"
' suffix when UseMasterDatabase is set.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Every local query targets tblVisionObservationSection, or tblVisionObservationSectionMaster when
''' UseMasterDatabase is True, so both tables must share one column layout.
''' </summary>
Public Class VisionObservationSectionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey, UseMasterDatabase and UseUnauthorisedAPIService at whatever values the base
    ''' class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Standard constructor for normal TortenixBaseProxy.
    ''' </summary>
    ''' <param name="APIKey">Private key reterived from the CRM system</param>
    ''' <param name="UseMaster">Is this a Master Data Iteration Proxy</param>
    ''' <param name="UseUnauthorisedAPIService">False:API, True: Proxy Code</param>
    ''' <remarks>
    ''' If the system that calles the Proxy, calls it directly without using the API service
    ''' </remarks>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        ' Both optional settings are copied to the base class's properties before the key, and
        ' none of the three is checked for validity here.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' For initial creation of Xperios Key to Customer ID Link
    ''' </summary>
    ''' <param name="UseMaster">Is this a Master Data Iteration Proxy</param>
    ''' <remarks>
    ''' Can only be used when the database is initially created.
    ''' </remarks>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        ' The default here is False, while the key-taking constructor defaults to True, and APIKey
        ' is not set at all by this overload.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' ReplyObject comes back True when the table already existed at version 1, and False when it
    ''' was created or rebuilt. On error Success is False, and the method returns early before any
    ''' further step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim msc As String = "tblVisionObservationSection"
        ' The layout version this code expects. A stored version that differs, for example 0
        ' against 1, forces a drop and a rebuild, which discards the table's local rows.
        Dim verNo As Integer = 1
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        If UseMasterDatabase Then
            msc &= "Master"
        End If
        Using dtb = New DatabaseConnection
            ' The version lookup runs before the existence check, so a failure to read the version
            ' stops the method before any table is touched.
            Dim lvrc = LocalDatabase.GetLocalObjectVersionNo(msc, dtb.Connection)
            If Not lvrc.Success Then
                rc = lvrc.AsServerObjectReplyContext(False)
                Return rc
            End If
            Dim tec = LocalDatabase.TableExists(msc, dtb.Connection)
            If Not tec.Success Then
                ' The existence-check reply is returned as it stands, with no conversion.
                Return tec
            End If
            ' A rebuild happens if either condition holds. A missing table is rebuilt even when
            ' its stored version matches.
            If lvrc.ReplyObject <> verNo OrElse Not tec.ReplyObject Then
                ' The drop runs only when the table exists, so a first-time create never issues a
                ' DROP against a table that isn't there.
                If tec.ReplyObject Then
                    Dim rrc = LocalDatabase.ExecuteLocalSQL($"Drop table {msc}", dtb.Connection)
                    If Not rrc.Success Then
                        rc.Success = False
                        rc.ErrorContext = rrc.ErrorContext
                        Return rc
                    End If
                End If
                ' The model supplies one or more statements for the chosen table. They run in
                ' order and stop at the first failure, which can leave the table partly created.
                Dim csql = VisionObservationSectionModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In csql
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sql, dtb.Connection)
                    If Not createReply.Success Then
                        rc.Success = False
                        rc.ErrorContext = createReply.ErrorContext
                        Return rc
                    End If
                Next
                rc.ReplyObject = False
            End If
        End Using
        Return rc
    End Function
    ''' <summary>
    ''' Maps the reader's current row to a lookup model. Guids are stored as text and parsed back,
    ''' so a non-Guid value throws. CByte throws for a number outside 0 to 255, and CStr or CBool on
    ''' a NULL column throws as well. Callers catch these exceptions inside their own Try blocks.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationSectionModel
        Dim m As New LKVisionObservationSectionModel
        m.VisionObservationSection = Guid.Parse(CStr(sdr("VisionObservationSection")))
        m.VisionObservationSectionDsc = CStr(sdr("VisionObservationSectionDsc"))
        m.VisionObservationSectionNo = CByte(sdr("VisionObservationSectionNo"))
        m.VisionObservation = Guid.Parse(CStr(sdr("VisionObservation")))
        m.SectionExplanation = CStr(sdr("SectionExplanation"))
        m.ColourHex = CStr(sdr("ColourHex"))
        m.Archive = CBool(sdr("Archive"))
        Return m
    End Function
    ''' <summary>
    ''' Returns the bare SELECT with no WHERE clause. VisionObservationSectionLookupAsync appends
    ''' the filter and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim msc As String = "tblVisionObservationSection"
        If UseMasterDatabase Then
            msc &= "Master"
        End If
        Return $"Select * from {msc}"
    End Function
    ''' <summary>
    ''' Wraps the one model in a list so that single-row and batch saves share one transaction path.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationSectionModel As VisionObservationSectionModel) As Task(Of ServerReplyContext)
        Return Await UpdateVisionObservationSectionListToSyncAsync(RecordInSync, New List(Of VisionObservationSectionModel) From {VisionObservationSectionModel})
    End Function
    ''' <summary>
    ''' Upserts each model in one transaction. With RecordInSync True, ModifiedDateTime is cleared
    ''' and LastSyncDateTime is set to now. With False, ModifiedDateTime is set to now and the
    ''' model's LastSyncDateTime is kept. An UPDATE leaves RecordDeleted as it is, and an INSERT
    ''' writes 0.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationSectionModels As List(Of VisionObservationSectionModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext()
        Dim msc As String = "tblVisionObservationSection"
        If UseMasterDatabase Then
            msc &= "Master"
        End If
        Using dtb = New DatabaseConnection
            ' True asks Microsoft.Data.Sqlite for a deferred transaction, so the write lock is
            ' taken only when the first statement needs it.
            Using trn As SqliteTransaction = dtb.Connection.BeginTransaction(True)
                ' The three commands are prepared once and reused for every model. Only their
                ' parameters change from row to row.
                Using dbcmdSelectCurrent As New SqliteCommand($"Select [VisionObservationSection] from {msc} where VisionObservationSection = @VisionObservationSection", dtb.Connection, trn)
                    dbcmdSelectCurrent.CommandType = CommandType.Text
                    Using dbcmdUpdate As New SqliteCommand($"Update {msc} Set [VisionObservationSection] = @VisionObservationSection,[VisionObservationSectionDsc] = @VisionObservationSectionDsc,[VisionObservationSectionNo] = @VisionObservationSectionNo,[VisionObservation] = @VisionObservation,[SectionExplanation] = @SectionExplanation,[ColourHex] = @ColourHex,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationSection]= @VisionObservationSection", dtb.Connection, trn)
                        dbcmdUpdate.CommandType = CommandType.Text
                        Using dbcmdInsert As New SqliteCommand($"Insert into {msc}([VisionObservationSection],[VisionObservationSectionDsc],[VisionObservationSectionNo],[VisionObservation],[SectionExplanation],[ColourHex],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationSection,@VisionObservationSectionDsc,@VisionObservationSectionNo,@VisionObservation,@SectionExplanation,@ColourHex,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dtb.Connection, trn)
                            dbcmdInsert.CommandType = CommandType.Text
                            Try
                                ' Any failure returns before trn.Commit, so disposing the
                                ' uncommitted transaction rolls back the rows already written in
                                ' this batch. The batch saves all of its rows or none of them.
                                For Each m In VisionObservationSectionModels
                                    ' rc is replaced for each model, so a successful call returns
                                    ' the last model's reply. An empty list returns the reply
                                    ' created at the top and commits nothing.
                                    rc = New ServerReplyContext()
                                    Dim Exists As Boolean = False
                                    ' Parameters are cleared first so each row binds only its own
                                    ' values and doesn't collide with the names left by the
                                    ' previous row.
                                    dbcmdSelectCurrent.Parameters.Clear()
                                    ' Guids are bound as their default string form, which matches
                                    ' how ReadLookup parses them and how the lookup predicates
                                    ' format them.
                                    dbcmdSelectCurrent.Parameters.AddWithValue("@VisionObservationSection", m.VisionObservationSection.ToString)
                                    Try
                                        Using sdr = Await dbcmdSelectCurrent.ExecuteReaderAsync
                                            ' Any row returned marks the key as present. The loop
                                            ' drains the reader before it closes.
                                            While sdr.Read
                                                Exists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        rc.Success = False
                                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmdSelectCurrent)
                                        Return rc
                                    End Try
                                    ' An existing key takes the UPDATE path and a new key takes
                                    ' the INSERT path. The UPDATE's WHERE uses the same
                                    ' @VisionObservationSection parameter as its SET clause, so
                                    ' the key never changes.
                                    If Exists Then
                                        dbcmdUpdate.Parameters.Clear()
                                        Try
                                            dbcmdUpdate.Parameters.AddWithValue("@VisionObservationSection", m.VisionObservationSection.ToString)
                                            dbcmdUpdate.Parameters.AddWithValue("@VisionObservationSectionDsc", m.VisionObservationSectionDsc)
                                            dbcmdUpdate.Parameters.AddWithValue("@VisionObservationSectionNo", m.VisionObservationSectionNo)
                                            dbcmdUpdate.Parameters.AddWithValue("@VisionObservation", m.VisionObservation.ToString)
                                            dbcmdUpdate.Parameters.AddWithValue("@SectionExplanation", m.SectionExplanation)
                                            dbcmdUpdate.Parameters.AddWithValue("@ColourHex", m.ColourHex)
                                            dbcmdUpdate.Parameters.AddWithValue("@Archive", m.Archive)
                                            If RecordInSync Then
                                                dbcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Timestamps are written as text in yyyy-MM-dd
                                                ' HH:mm:ss.fff local time, down to the millisecond.
                                                dbcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                dbcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                ' On a local edit the model's own last-sync time is
                                                ' written back unchanged, so the row keeps its
                                                ' previous sync stamp.
                                                dbcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                            End If
                                            Await dbcmdUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            rc.Success = False
                                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmdUpdate)
                                            Return rc
                                        End Try
                                    Else
                                        Try
                                            dbcmdInsert.Parameters.Clear()
                                            dbcmdInsert.Parameters.AddWithValue("@VisionObservationSection", m.VisionObservationSection.ToString)
                                            dbcmdInsert.Parameters.AddWithValue("@VisionObservationSectionDsc", m.VisionObservationSectionDsc)
                                            dbcmdInsert.Parameters.AddWithValue("@VisionObservationSectionNo", m.VisionObservationSectionNo)
                                            dbcmdInsert.Parameters.AddWithValue("@VisionObservation", m.VisionObservation.ToString)
                                            dbcmdInsert.Parameters.AddWithValue("@SectionExplanation", m.SectionExplanation)
                                            dbcmdInsert.Parameters.AddWithValue("@ColourHex", m.ColourHex)
                                            dbcmdInsert.Parameters.AddWithValue("@Archive", m.Archive)
                                            If RecordInSync Then
                                                ' The insert uses the same timestamp rule as the
                                                ' update above. A row saved as in sync gets no
                                                ' ModifiedDateTime.
                                                dbcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                dbcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                dbcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                dbcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                            End If
                                            Await dbcmdInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            rc.Success = False
                                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmdInsert)
                                            Return rc
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = "Connection String : " & dtb.Connection.ConnectionString
                                Return rc
                            End Try
                            ' Commit runs only when every model was saved.
                            trn.Commit()
                        End Using
                    End Using
                End Using
            End Using
        End Using
        Return rc
    End Function
    ''' <summary>
    ''' With RecordInSync True the row is removed. Otherwise only RecordDeleted is set to 1, so the
    ''' row stays in the table but the lookups no longer return it.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationSection As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext()
        Dim msc As String = "tblVisionObservationSection"
        If UseMasterDatabase Then
            msc &= "Master"
        End If
        Using dtb = New DatabaseConnection
            Using trn As SqliteTransaction = dtb.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using dbcmdDelete As New SqliteCommand($"Delete from {msc} where [VisionObservationSection] = @VisionObservationSection", dtb.Connection, trn)
                        dbcmdDelete.CommandType = CommandType.Text
                        Try
                            dbcmdDelete.Parameters.AddWithValue("@VisionObservationSection", VisionObservationSection.ToString)
                            Await dbcmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The error is recorded but not returned. The method continues to
                            ' trn.Commit, and the caller learns of the failure only through
                            ' rc.Success.
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmdDelete)
                        End Try
                    End Using
                Else
                    Using dbcmdUpdate As New SqliteCommand($"Update {msc} Set RecordDeleted = 1 where [VisionObservationSection] = @VisionObservationSection", dtb.Connection, trn)
                        dbcmdUpdate.CommandType = CommandType.Text
                        Try
                            dbcmdUpdate.Parameters.AddWithValue("@VisionObservationSection", VisionObservationSection.ToString)
                            Await dbcmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmdUpdate)
                        End Try
                    End Using
                End If
                trn.Commit()
            End Using
        End Using
        Return rc
    End Function
    ''' <summary>
    ''' Performs the same delete-or-flag choice as the single-row method, but for a whole list in
    ''' one statement. A failed statement is recorded in rc and the commit still runs.
    ''' </summary>
    Public Async Function DeleteVisionObservationSectionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationSectionGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext()
        Dim msc As String = "tblVisionObservationSection"
        If UseMasterDatabase Then
            msc &= "Master"
        End If
        ' Builds the IN list from the Guid strings, each wrapped in single quotes and separated by
        ' commas. For example, two Guids give two quoted values with one comma. An empty list
        ' gives "In ()", which SQLite accepts and which matches no rows.
        Dim listGuids As String = ""
        For Each aGuid In syncVisionObservationSectionGuids
            If listGuids <> "" Then listGuids &= ","
            listGuids &= $"'{aGuid.ToString}'"
        Next
        Using dtb = New DatabaseConnection
            Using trn As SqliteTransaction = dtb.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using dbcmd As New SqliteCommand($"Delete from {msc} where [VisionObservationSection] In ({listGuids})", dtb.Connection, trn)
                        dbcmd.CommandType = CommandType.Text
                        Try
                            Await dbcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmd)
                        End Try
                    End Using
                Else
                    Using dbcmd As New SqliteCommand($"Update {msc} Set RecordDeleted = 1 where [VisionObservationSection] In ({listGuids})", dtb.Connection, trn)
                        dbcmd.CommandType = CommandType.Text
                        Try
                            Await dbcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(dbcmd)
                        End Try
                    End Using
                End If
                trn.Commit()
            End Using
        End Using
        Return rc
    End Function
    ''' <summary>
    ''' Returns the non-deleted rows, optionally narrowed by a caller-supplied SQL condition. The
    ''' sort comes from GetLookupListSortOrder and falls back to the description column when that
    ''' returns empty.
    ''' </summary>
    Public Async Function VisionObservationSectionLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKVisionObservationSectionModel)
        Dim lklist As New List(Of LKVisionObservationSectionModel)
        Dim msc As String = "tblVisionObservationSection"
        If UseMasterDatabase Then
            msc &= "Master"
        End If
        Dim SQL As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = $"order by {msc}.VisionObservationSectionDsc"
        End If
        SQL = LookupSQL()
        If Predicate = "" Then
            ' With no predicate, the only filter is RecordDeleted = 0, followed by the sort
            ' clause.
            SQL = SQL & $" where {msc}.RecordDeleted = 0 {SortOrder}"
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it can't bypass the
            ' deleted-row filter. For example, "A or B" becomes "where (A or B) and ...
            ' RecordDeleted = 0".
            SQL = SQL & $" where ({Predicate}) and {msc}.RecordDeleted = 0 {SortOrder}"
        End If
        Using Dtb = New DatabaseConnection
            ' The read runs with no transaction, unlike the writes above.
            Using Dbcmd As New SqliteCommand(SQL, Dtb.Connection)
                Try
                    Dbcmd.CommandType = CommandType.Text
                    Using sdr = Await Dbcmd.ExecuteReaderAsync
                        While sdr.Read
                            lklist.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read. A failure part way
                    ' through leaves it unset, with Success False.
                    rc.ModelList = lklist
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Dbcmd)
                End Try
            End Using
        End Using
        Return rc
    End Function
    ''' <summary>
    ''' Builds an equality predicate on the table-qualified key and reuses the list lookup. Model is
    ''' Nothing when no matching row exists or when the row has RecordDeleted set.
    ''' </summary>
    Public Async Function VisionObservationSectionLookupItemAsync(ByVal VisionObservationSection As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationSectionModel))
        Dim rc As New ServerLKModelReplyContext(Of LKVisionObservationSectionModel)
        Dim msc As String = If(UseMasterDatabase, "tblVisionObservationSectionMaster", "tblVisionObservationSection")
        ' String.Format writes the Guid in its default hyphenated form, which is the same text the
        ' sync methods store.
        Dim lkrc = Await VisionObservationSectionLookupAsync(String.Format(msc & ".VisionObservationSection = '{0}'", VisionObservationSection))
        If lkrc.Success Then
            rc.Model = lkrc.ModelList.FirstOrDefault
        Else
            ' Passes on the lookup's error context with an empty extra message.
            rc.SetError(lkrc.ErrorContext, "")
        End If
        Return rc
    End Function
    ''' <summary>
    ''' Returns every non-deleted section whose VisionObservation column equals the given Guid,
    ''' sorted like any other lookup.
    ''' </summary>
    Public Async Function VisionObservationSectionLookupByVisionObservationAsync(ByVal VisionObservation As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationSectionModel))
        Dim msc As String = If(UseMasterDatabase, "tblVisionObservationSectionMaster", "tblVisionObservationSection")
        Return Await VisionObservationSectionLookupAsync(String.Format("{0}.VisionObservation = '{1}'", msc, VisionObservation))
    End Function
    ''' <summary>
    ''' Fetches models from the service rather than the local table. With the defaults, the query
    ''' string is "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetVisionObservationSectionModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionModel))
        Dim parm As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) means the code after each await in these service calls doesn't
        ' resume on the caller's synchronization context.
        Return Await GetModelListAsync(Of VisionObservationSectionModel)("VisionObservationSection/GetVisionObservationSectionModelList", parm).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationSectionModelAsync(ByVal VisionObservationSection As Guid) As Task(Of ServerModelReplyContext(Of VisionObservationSectionModel))
        Dim parm As String = $"VisionObservationSection={VisionObservationSection}"
        ' Asks the "VisionObservationSection" route for the single model with this key.
        Return Await GetModelAsync(Of VisionObservationSectionModel)("VisionObservationSection", parm).ConfigureAwait(False)
    End Function
    Public Async Function GetVisionObservationSectionModelListByVisionObservationAsync(ByVal VisionObservation As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionModel))
        Dim parm As String = $"VisionObservation={VisionObservation}"
        ' Filters on the service by the parent VisionObservation Guid rather than by the section's
        ' own key.
        Return Await GetModelListAsync(Of VisionObservationSectionModel)("VisionObservationSection/GetVisionObservationSectionModelListByVisionObservation", parm).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Saves one model through the service. Its change state is accepted only after a successful
    ''' reply, so a failed save leaves the model still marked as changed.
    ''' </summary>
    Public Async Function UpdateVisionObservationSectionModelAsync(ByVal VisionObservationSectionModel As VisionObservationSectionModel) As Task(Of ServerReplyContext)
        Dim rc = Await UpdateModelAsync(Of VisionObservationSectionModel)("VisionObservationSection", VisionObservationSectionModel).ConfigureAwait(False)
        If rc.Success Then
            VisionObservationSectionModel.AcceptAllChanges()
        End If
        Return rc
    End Function
    Public Async Function UpdateVisionObservationSectionModelListAsync(ByVal VisionObservationSectionModels As List(Of VisionObservationSectionModel)) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        If VisionObservationSectionModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Because the whole list was
            ' non-empty, the service is still called even when this filter leaves nothing.
            Dim updateList As List(Of VisionObservationSectionModel) = VisionObservationSectionModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            rc = Await UpdateModelListAsync(Of VisionObservationSectionModel)("VisionObservationSection", updateList).ConfigureAwait(False)
            If rc.Success Then
                For Each m In updateList
                    ' Only the models that were sent have their changes accepted.
                    m.AcceptAllChanges()
                Next
            End If
        Else
            ' An empty input skips the service call and returns a fresh reply.
            rc = New ServerReplyContext
        End If

        Return rc
    End Function

    ''' <summary>
    ''' Passes every sync filter straight to the inherited GetToSyncAsync under the
    ''' "VisionObservationSection" route, and doesn't check any of the arguments here.
    ''' </summary>
    Public Async Function GetVisionObservationSectionToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationSectionModel))
        Return Await GetToSyncAsync(Of VisionObservationSectionModel)("VisionObservationSection", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


End Class
