' Gives access to vision assignment records in two ways. Remote calls pass a route and a key=value
' predicate to inherited helpers such as GetModelListAsync, GetModelAsync, UpdateModelAsync,
' UpdateModelListAsync and GetToSyncAsync. Local calls run SQLite commands against
' tblVisionAssignment, or against tblVisionAssignmentMaster when UseMasterDatabase is set; every
' local method works out that table name from the flag at the moment it is called.
' ValidateLocalTable creates the table that the sync and lookup methods read and write. Sync
' methods upsert rows, delete them or flag them as deleted, and lookups read back only unflagged
' rows through ReadLookup.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Sets nothing itself, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only constructor
    ''' below, so the two overloads behave differently when a caller omits it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Leaves APIKey unset, unlike the overload above, which takes a key.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    ''' <summary>
    ''' Returns True when the local table already exists at the required version. Returns False when
    ''' it had to be dropped and/or created, and also as the reply value of any failure, so callers
    ''' must check Success before reading ReplyObject.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim src As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Built the same way as in every other local method, so the Master suffix must stay in
        ' step with the table names used in the lookup and sync SQL.
        Dim tableName = "tblVisionAssignment"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If
        Using conn As New DatabaseConnection
            ' The version the current create script is expected to produce; a stored version that
            ' differs from this makes the table be rebuilt.
            Dim sreqVersionNo As Integer = 1
            'test version no first
            Dim sl As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, conn.Connection)
            If Not sl.Success Then
                ' A failed version read stops the check before any DDL runs, and its error is
                ' carried over into a Boolean reply.
                Return sl.AsServerObjectReplyContext(False)
            End If
            'Test if the table exists
            Dim sbTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, conn.Connection)
            If Not sbTableExists.Success Then
                Return sbTableExists
            End If

            'Drop the table if the version number is not equal
            If sl.ReplyObject <> sreqVersionNo OrElse Not sbTableExists.ReplyObject Then

                'Drop the tabel here
                If sbTableExists.ReplyObject Then
                    ' Only runs when the table is present, because dropping a table that does not
                    ' exist would make ExecuteLocalSQL fail and abort the rebuild.
                    Dim s As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", conn.Connection)
                    If Not s.Success Then
                        src.Success = False
                        src.ErrorContext = s.ErrorContext
                        Return src
                    End If
                End If

                'create the table here
                Dim sSQL = VisionAssignmentModel.GetCreateSQLite(UseMasterDatabase)

                For Each s In sSQL
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, conn.Connection)
                    If Not createReply.Success Then
                        src.Success = False
                        src.ErrorContext = createReply.ErrorContext
                        Return src
                    End If
                Next
                ' Signals that the table was created fresh rather than found valid.
                src.ReplyObject = False
            End If

        End Using
        Return src
    End Function

#Region "Lookup"
    ''' <summary>
    ''' Maps one reader row to the lookup model. The four key columns are stored as GUID text by the
    ''' sync methods, and Guid.Parse throws on anything else. When called from
    ''' VisionAssignmentLookupAsync, that exception is caught there and turned into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionAssignmentModel
        Dim lkVisionAssignment As New LKVisionAssignmentModel
        lkVisionAssignment.VisionAssignment = Guid.Parse(sdr("VisionAssignment"))
        lkVisionAssignment.VisionPeriod = Guid.Parse(sdr("VisionPeriod"))
        lkVisionAssignment.VisionWorkflow = Guid.Parse(sdr("VisionWorkflow"))
        lkVisionAssignment.TeacherID = Guid.Parse(sdr("TeacherID"))
        ' Optional columns go through ReadSQLiteNullable with a type name, so database nulls
        ' become empty nullables instead of cast failures.
        lkVisionAssignment.Partner = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Partner"), "Guid")
        lkVisionAssignment.PartnerRequested = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("PartnerRequested"), "DateTime")
        lkVisionAssignment.PartnerResponseDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("PartnerResponseDate"), "DateTime")
        lkVisionAssignment.PartnerResponse = CoreFunctions.ReadSQLiteNullable(Of Byte)(sdr("PartnerResponse"), "Byte")
        ' Assigned straight from the reader without the nullable helper, as is ModeratorResponse
        ' below, so these fields take whatever object the column holds.
        lkVisionAssignment.PartnerResponseNote = sdr("PartnerResponseNote")
        lkVisionAssignment.Moderator = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Moderator"), "Guid")
        lkVisionAssignment.ModeratorRequested = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ModeratorRequested"), "DateTime")
        lkVisionAssignment.ModeratorResponseDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ModeratorResponseDate"), "DateTime")
        lkVisionAssignment.ModeratorResponse = sdr("ModeratorResponse")
        lkVisionAssignment.ModeratorResponseNote = sdr("ModeratorResponseNote")
        Return lkVisionAssignment
    End Function
    ''' <summary>
    ''' Gives only the unfiltered select; VisionAssignmentLookupAsync appends the where clause, the
    ''' RecordDeleted filter and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName = "tblVisionAssignment"
        If Me.UseMasterDatabase = True Then tableName = tableName & "Master"

        ' Select * lets ReadLookup find every column by name, so a renamed column breaks
        ' ReadLookup rather than this SQL.
        Return "Select * from " & tableName & ""
    End Function
#End Region

#Region "Parameterised Calls"
    ''' <summary>
    ''' The remote parameterised calls all build a query-style predicate of name=value pairs joined
    ''' by &amp;. A Guid interpolates in its default hyphenated form, for example
    ''' VisionAssignment=&lt;guid text&gt;.
    ''' </summary>
    Public Async Function Select_VisionAssignmentByIdAsync(ByVal VisionAssignment As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel))
        Dim predicate = $"VisionAssignment={VisionAssignment}"
        Return Await GetModelListAsync(Of VisionAssignment_Select_VisionAssignmentByIdModel)("VisionAssignment/Select_VisionAssignmentById", predicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' VisionAssignmentDependantsMask is sent as a plain integer; with a mask of 3 the predicate
    ''' reads TeacherID=&lt;guid&gt;&amp;VisionAssignmentDependantsMask=3.
    ''' </summary>
    Public Async Function GetVisionAssignmentModelListByTeacherIDAsync(ByVal TeacherID As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"TeacherID={TeacherID}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByTeacherID", predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentModelListByModeratorAsync(ByVal Moderator As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"Moderator={Moderator}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByModerator", predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentModelListByPartnerAsync(ByVal Partner As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"Partner={Partner}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByPartner", predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentModelListByVisionPeriodAsync(ByVal VisionPeriod As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionPeriod={VisionPeriod}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByVisionPeriod", predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentModelListByVisionWorkflowAsync(ByVal VisionWorkflow As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionWorkflow={VisionWorkflow}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByVisionWorkflow", predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentModelListByVisionPeriodVisionWorkflowAsync(ByVal VisionPeriod As Guid, ByVal VisionWorkflow As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionPeriod={VisionPeriod}&VisionWorkflow={VisionWorkflow}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByVisionPeriodVisionWorkflow", predicate).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionAssignmentModelListByVisionPeriodTeacherIDAsync(ByVal VisionPeriod As Guid, ByVal TeacherID As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionPeriod={VisionPeriod}&TeacherID={TeacherID}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByVisionPeriodTeacherID", predicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Partner is nullable here, and an empty value interpolates as an empty string, giving
    ''' VisionPeriod=&lt;guid&gt;&amp;Partner=&amp;VisionAssignmentDependantsMask=&lt;n&gt;.
    ''' </summary>
    Public Async Function GetVisionAssignmentModelListByVisionPeriodPartnerAsync(ByVal VisionPeriod As Guid, ByVal Partner? As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionPeriod={VisionPeriod}&Partner={Partner}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByVisionPeriodPartner", predicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' As with the partner variant, a Moderator with no value is sent as Moderator= with nothing
    ''' after the equals sign.
    ''' </summary>
    Public Async Function GetVisionAssignmentModelListByVisionPeriodModeratorAsync(ByVal VisionPeriod As Guid, ByVal Moderator? As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionPeriod={VisionPeriod}&Moderator={Moderator}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelListByVisionPeriodModerator", predicate).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends a single model through UpdateModelAsync under the VisionAssignment route.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentModelAsync(ByVal VisionAssignmentModel As VisionAssignmentModel) As Task(Of ServerReplyContext)
        Dim src = Await UpdateModelAsync(Of VisionAssignmentModel)("VisionAssignment", VisionAssignmentModel).ConfigureAwait(False)
        If src.Success Then
            ' AcceptAllChanges is called only after the server reports success, so a failed update
            ' leaves the model's change state untouched by this method and the caller can retry.
            VisionAssignmentModel.AcceptAllChanges()
        End If
        Return src
    End Function

    Public Async Function Select_VisionAssignmentByModeratorAsync(ByVal Moderator As Guid, ByVal VisionPeriod As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByModeratorModel))
        Dim predicate = $"Moderator={Moderator}&VisionPeriod={VisionPeriod}"
        Return Await GetModelListAsync(Of VisionAssignment_Select_VisionAssignmentByModeratorModel)("VisionAssignment/Select_VisionAssignmentByModerator", predicate).ConfigureAwait(False)
    End Function

#End Region

#Region "UpdateList"
    ''' <summary>
    ''' Sends only the models that have pending changes, then accepts changes on exactly those
    ''' models once the server call succeeds.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentModelListAsync(ByVal VisionAssignmentModels As List(Of VisionAssignmentModel)) As Task(Of ServerReplyContext)
        Dim retVal As ServerReplyContext
        ' An empty input list makes no remote call and returns a freshly constructed reply.
        If VisionAssignmentModels.Count > 0 Then
            ' Or, unlike OrElse, evaluates both flags for every model. A non-empty list in which
            ' nothing changed still produces an empty modifiedModels list, and that empty list is
            ' sent to the server.
            Dim modifiedModels = VisionAssignmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim src = Await UpdateModelListAsync(Of VisionAssignmentModel)("VisionAssignment", modifiedModels).ConfigureAwait(False)
            If src.Success Then
                ' Only the models that were sent are accepted; unchanged models in the input are
                ' not touched.
                For Each modifiedModel In modifiedModels
                    modifiedModel.AcceptAllChanges()
                Next
            End If
            retVal = src
        Else
            retVal = New ServerReplyContext
        End If
        Return retVal
    End Function
#End Region


#Region "SyncProcedures"
    'Sync procedures
    Public Async Function GetVisionAssignmentToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionAssignmentModel))
        ' Passes the paging window (Offset, Take), the last sync time and the ownership filters
        ' straight through to the inherited GetToSyncAsync under the VisionAssignment route.
        Return Await GetToSyncAsync(Of VisionAssignmentModel)("VisionAssignment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateVisionAssignmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionAssignmentModel As VisionAssignmentModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so it goes through the same transaction and
        ' upsert logic as a batch.
        Return Await UpdateVisionAssignmentListToSyncAsync(RecordInSync, New List(Of VisionAssignmentModel) From {VisionAssignmentModel})
    End Function

    ''' <summary>
    ''' Writes server-sourced or locally edited models into the local table inside one transaction,
    ''' with upsert semantics. For each model a select checks whether the key exists, then either
    ''' the update or the insert command runs.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionAssignmentModels As List(Of VisionAssignmentModel)) As Task(Of ServerReplyContext)
        Dim src As New ServerReplyContext
        Dim tableName = "tblVisionAssignment"
        If Me.UseMasterDatabase = True Then tableName = tableName & "Master"
        Using conn As New DatabaseConnection
            ' Every row in the batch shares this transaction, so an early return before Commit
            ' leaves none of the batch written.
            Using tn = conn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model; their parameters
                ' are cleared at the start of each use so values from the previous model do not
                ' carry over.
                Dim scom As New SqliteCommand("Select [VisionAssignment] from " & tableName & " where VisionAssignment = @VisionAssignment", conn.Connection, tn)
                scom.CommandType = CommandType.Text

                Dim ucom As New SqliteCommand("Update " & tableName & " Set [VisionAssignment] = @VisionAssignment,[VisionPeriod] = @VisionPeriod,[VisionWorkflow] = @VisionWorkflow,[TeacherID] = @TeacherID,[Partner] = @Partner,[PartnerRequested] = @PartnerRequested,[PartnerResponseDate] = @PartnerResponseDate,[PartnerResponse] = @PartnerResponse,[PartnerResponseNote] = @PartnerResponseNote,[Moderator] = @Moderator,[ModeratorRequested] = @ModeratorRequested,[ModeratorResponseDate] = @ModeratorResponseDate,[ModeratorResponse] = @ModeratorResponse,[ModeratorResponseNote] = @ModeratorResponseNote,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionAssignment]= @VisionAssignment", conn.Connection, tn)
                ucom.CommandType = CommandType.Text

                Dim icom As New SqliteCommand("Insert into " & tableName & "([VisionAssignment],[VisionPeriod],[VisionWorkflow],[TeacherID],[Partner],[PartnerRequested],[PartnerResponseDate],[PartnerResponse],[PartnerResponseNote],[Moderator],[ModeratorRequested],[ModeratorResponseDate],[ModeratorResponse],[ModeratorResponseNote],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionAssignment,@VisionPeriod,@VisionWorkflow,@TeacherID,@Partner,@PartnerRequested,@PartnerResponseDate,@PartnerResponse,@PartnerResponseNote,@Moderator,@ModeratorRequested,@ModeratorResponseDate,@ModeratorResponse,@ModeratorResponseNote,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, tn)
                icom.CommandType = CommandType.Text
                Try
                    ' Rows are handled in list order; if the same key appears twice, the second
                    ' occurrence finds the row the first one inserted and updates it.
                    For Each model In VisionAssignmentModels
                        Dim recordExists As Boolean = False
                        scom.Parameters.Clear()
                        scom.Parameters.AddWithValue("@VisionAssignment", model.VisionAssignment.ToString)
                        Try
                            ' Any returned row marks the key as present; the loop only drains the
                            ' reader, and it must be disposed before the update or insert runs on
                            ' the same connection.
                            Using sdr = Await scom.ExecuteReaderAsync
                                While sdr.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            src.Success = False
                            ' Each failure records the exception, the method name and a dump of
                            ' the failing command so the SQL and parameter values can be seen in
                            ' the error.
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(scom)
                            Return src
                        End Try
                        ' Existing rows are updated in place; the update leaves RecordDeleted
                        ' alone, so a row already flagged as deleted stays flagged after being
                        ' refreshed.
                        If recordExists Then
                            ucom.Parameters.Clear()
                            Try
                                ucom.Parameters.AddWithValue("@VisionAssignment", model.VisionAssignment.ToString)
                                ucom.Parameters.AddWithValue("@VisionPeriod", model.VisionPeriod.ToString)
                                ucom.Parameters.AddWithValue("@VisionWorkflow", model.VisionWorkflow.ToString)
                                ucom.Parameters.AddWithValue("@TeacherID", model.TeacherID.ToString)
                                ' Nullable model fields go through SetSQLiteNullable so empty
                                ' values are stored as database nulls; the key GUIDs are stored as
                                ' their text form, which is what ReadLookup and the delete
                                ' commands match against.
                                ucom.Parameters.AddWithValue("@Partner", CoreFunctions.SetSQLiteNullable(model.Partner, "Guid"))
                                ucom.Parameters.AddWithValue("@PartnerRequested", CoreFunctions.SetSQLiteNullable(model.PartnerRequested, "DateTime"))
                                ucom.Parameters.AddWithValue("@PartnerResponseDate", CoreFunctions.SetSQLiteNullable(model.PartnerResponseDate, "DateTime"))
                                ucom.Parameters.AddWithValue("@PartnerResponse", CoreFunctions.SetSQLiteNullable(model.PartnerResponse, "Byte"))
                                ucom.Parameters.AddWithValue("@PartnerResponseNote", model.PartnerResponseNote)
                                ucom.Parameters.AddWithValue("@Moderator", CoreFunctions.SetSQLiteNullable(model.Moderator, "Guid"))
                                ucom.Parameters.AddWithValue("@ModeratorRequested", CoreFunctions.SetSQLiteNullable(model.ModeratorRequested, "DateTime"))
                                ucom.Parameters.AddWithValue("@ModeratorResponseDate", CoreFunctions.SetSQLiteNullable(model.ModeratorResponseDate, "DateTime"))
                                ucom.Parameters.AddWithValue("@ModeratorResponse", model.ModeratorResponse)
                                ucom.Parameters.AddWithValue("@ModeratorResponseNote", model.ModeratorResponseNote)

                                ' RecordInSync True means the row now matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
                                ' False marks a local edit: ModifiedDateTime becomes now and the
                                ' model's own LastSyncDateTime is kept.
                                If RecordInSync Then
                                    ucom.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Times are written as local-time text with milliseconds, for
                                    ' example 14:05:07.042 for the time part, so they sort
                                    ' correctly as strings.
                                    ucom.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    ucom.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    ucom.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await ucom.ExecuteNonQueryAsync
                            Catch ex As Exception
                                src.Success = False
                                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ucom)
                                Return src
                            End Try
                        Else
                            'Insert Record
                            Try
                                ' New rows get the same column values as the update path, and the
                                ' insert SQL sets RecordDeleted to 0 explicitly.
                                icom.Parameters.Clear()
                                icom.Parameters.AddWithValue("@VisionAssignment", model.VisionAssignment.ToString)
                                icom.Parameters.AddWithValue("@VisionPeriod", model.VisionPeriod.ToString)
                                icom.Parameters.AddWithValue("@VisionWorkflow", model.VisionWorkflow.ToString)
                                icom.Parameters.AddWithValue("@TeacherID", model.TeacherID.ToString)
                                icom.Parameters.AddWithValue("@Partner", CoreFunctions.SetSQLiteNullable(model.Partner, "Guid"))
                                icom.Parameters.AddWithValue("@PartnerRequested", CoreFunctions.SetSQLiteNullable(model.PartnerRequested, "DateTime"))
                                icom.Parameters.AddWithValue("@PartnerResponseDate", CoreFunctions.SetSQLiteNullable(model.PartnerResponseDate, "DateTime"))
                                icom.Parameters.AddWithValue("@PartnerResponse", CoreFunctions.SetSQLiteNullable(model.PartnerResponse, "Byte"))
                                icom.Parameters.AddWithValue("@PartnerResponseNote", model.PartnerResponseNote)
                                icom.Parameters.AddWithValue("@Moderator", CoreFunctions.SetSQLiteNullable(model.Moderator, "Guid"))
                                icom.Parameters.AddWithValue("@ModeratorRequested", CoreFunctions.SetSQLiteNullable(model.ModeratorRequested, "DateTime"))
                                icom.Parameters.AddWithValue("@ModeratorResponseDate", CoreFunctions.SetSQLiteNullable(model.ModeratorResponseDate, "DateTime"))
                                icom.Parameters.AddWithValue("@ModeratorResponse", model.ModeratorResponse)
                                icom.Parameters.AddWithValue("@ModeratorResponseNote", model.ModeratorResponseNote)

                                If RecordInSync Then
                                    icom.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    icom.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    icom.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    icom.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If

                                Await icom.ExecuteNonQueryAsync
                            Catch ex As Exception
                                src.Success = False
                                src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(icom)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return src
                            End Try
                        End If

                    Next

                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return src
                End Try
                ' Reached only when every model was written without error, so the whole batch is
                ' committed at once.
                tn.Commit()
            End Using
        End Using
        Return src
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright, for a delete that the server already knows
    ''' about. False only sets RecordDeleted to 1, which hides the row from the lookups here while
    ''' keeping it in the table.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionAssignment As Guid) As Task(Of ServerReplyContext)
        Dim src As New ServerReplyContext
        Dim tableName = "tblVisionAssignment"
        If Me.UseMasterDatabase = True Then tableName = tableName & "Master"
        Using conn As New DatabaseConnection
            Using tn = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Delete the record from the table
                    Using iCom As New SqliteCommand("Delete from " & tableName & " where [VisionAssignment] = @VisionAssignment", conn.Connection, tn)
                        iCom.CommandType = CommandType.Text
                        Try
                            ' Keys are compared as GUID text, matching the form the sync methods
                            ' store.
                            iCom.Parameters.AddWithValue("@VisionAssignment", VisionAssignment.ToString)
                            Await iCom.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(iCom)
                        End Try
                    End Using
                Else
                    'Update the record flagging it as deleted
                    Using iCom2 As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [VisionAssignment] = @VisionAssignment", conn.Connection, tn)
                        iCom2.CommandType = CommandType.Text
                        Try
                            iCom2.Parameters.AddWithValue("@VisionAssignment", VisionAssignment.ToString)
                            Await iCom2.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(iCom2)
                        End Try
                    End Using
                End If
                ' Commit is called on both paths once the command block finishes; a command
                ' failure is reported through src and does not return before this point.
                tn.Commit()
            End Using
        End Using
        Return src
    End Function

    ''' <summary>
    ''' Same hard-delete or flag choice as the single-item delete, applied to every listed key in
    ''' one statement and one transaction.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionAssignmentGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim src As New ServerReplyContext
        Dim tableName = "tblVisionAssignment"
        If Me.UseMasterDatabase = True Then tableName = tableName & "Master"
        Dim guidList As String = ""
        ' Builds a comma-separated list of quoted GUID texts for the In clause; two keys produce
        ' '<first>','<second>', and an empty list leaves the clause as In ().
        For Each g In syncVisionAssignmentGuids
            If guidList <> "" Then guidList = guidList & ","
            guidList = guidList & "'" & g.ToString & "'"
        Next
        Using conn As New DatabaseConnection
            Using tn = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Delete the record from the table
                    Using iCom As New SqliteCommand("Delete from " & tableName & " where [VisionAssignment] In (" & guidList & ")", conn.Connection, tn)
                        iCom.CommandType = CommandType.Text
                        Try
                            Await iCom.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(iCom)
                        End Try
                    End Using
                Else
                    'Update the record flagging it as deleted
                    Using iCom2 As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [VisionAssignment] In (" & guidList & ")", conn.Connection, tn)
                        iCom2.CommandType = CommandType.Text
                        Try
                            Await iCom2.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            src.Success = False
                            src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(iCom2)
                        End Try
                    End Using
                End If
                tn.Commit()
            End Using
        End Using
        Return src
    End Function

    ''' <summary>
    ''' Reads local rows that are not flagged as deleted, optionally filtered by a raw SQL
    ''' predicate, and maps each row through ReadLookup.
    ''' </summary>
    Public Async Function VisionAssignmentLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim src As New ServerLKModelListReplyContext(Of LKVisionAssignmentModel)
        Dim ls As New List(Of LKVisionAssignmentModel)
        Dim tableName = "tblVisionAssignment"
        If Me.UseMasterDatabase = True Then tableName = tableName & "Master"
        Dim sSQL As String = ""
        Dim sortOrder = Me.GetLookupListSortOrder
        ' Any non-empty sort order from GetLookupListSortOrder is appended as is, so it must carry
        ' its own order by keyword, as this default does.
        If sortOrder = "" Then sortOrder = "order by " & tableName & ".VisionPeriod"
        sSQL = Me.LookupSQL
        If Predicate = "" Then
            sSQL = sSQL & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The predicate is wrapped in parentheses so an Or inside it cannot escape the
            ' RecordDeleted filter. For example, a TeacherID predicate gives Select * from
            ' tblVisionAssignment where (tblVisionAssignment.TeacherID = '<guid>') and
            ' tblVisionAssignment.RecordDeleted = 0 order by tblVisionAssignment.VisionPeriod.
            sSQL = sSQL & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
        End If
        Using conn As New DatabaseConnection
            Using com As New SqliteCommand(sSQL, conn.Connection)
                Try
                    com.CommandType = CommandType.Text
                    Using sdr = Await com.ExecuteReaderAsync()
                        While sdr.Read()
                            ls.Add(VisionAssignmentProxy.ReadLookup(sdr))
                        End While
                    End Using
                    src.ModelList = ls
                    ' An empty result still returns a reply carrying an empty list, not an error.
                    Return src
                Catch ex As Exception
                    src.Success = False
                    src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(com)
                    Return src
                End Try

            End Using
        End Using
        Return src
    End Function

    ''' <summary>
    ''' Uses the general lookup with a key predicate, so a soft-deleted or missing record yields no
    ''' model rather than an error.
    ''' </summary>
    Public Async Function VisionAssignmentLookupItemAsync(ByVal VisionAssignment As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionAssignmentModel))
        'Return the first item otherwise return an error
        Dim src As New ServerLKModelReplyContext(Of LKVisionAssignmentModel)
        ' The predicate names the table explicitly, so it must match the table LookupSQL selects
        ' from; both are derived from UseMasterDatabase.
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Dim lsm = Await VisionAssignmentLookupAsync($"{tableName}.VisionAssignment = '{VisionAssignment}'")
        If lsm.Success Then
            ' FirstOrDefault leaves Model as Nothing when nothing matched, so callers must check
            ' for Nothing as well as Success.
            src.Model = lsm.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied across; the list reply is otherwise dropped.
            src.SetError(lsm.ErrorContext, "")
        End If
        Return src
    End Function
    ''' <summary>
    ''' The lookup-by methods below each build a table-qualified equality predicate, with quoted
    ''' GUID text, for VisionAssignmentLookupAsync, which adds the deleted-row filter and the
    ''' ordering.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.TeacherID = '{TeacherID}'")
    End Function
    ''' <summary>
    ''' Remote call that, unlike the lookups around it, goes to the server with a Partner and
    ''' VisionPeriod predicate rather than reading the local table.
    ''' </summary>
    Public Async Function Select_VisionAssignmentByPartnerAsync(ByVal Partner As Guid, ByVal VisionPeriod As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel))
        Dim predicate = $"Partner={Partner}&VisionPeriod={VisionPeriod}"
        Return Await GetModelListAsync(Of VisionAssignment_Select_VisionAssignmentByPartnerModel)("VisionAssignment/Select_VisionAssignmentByPartner", predicate).ConfigureAwait(False)
    End Function
    Public Async Function VisionAssignmentLookupByModeratorAsync(ByVal Moderator As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.Moderator = '{Moderator}'")
    End Function
    Public Async Function VisionAssignmentLookupByPartnerAsync(ByVal Partner As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.Partner = '{Partner}'")
    End Function
    Public Async Function VisionAssignmentLookupByVisionPeriodAsync(ByVal VisionPeriod As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.VisionPeriod = '{VisionPeriod}'")
    End Function
    Public Async Function VisionAssignmentLookupByVisionWorkflowAsync(ByVal VisionWorkflow As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.VisionWorkflow = '{VisionWorkflow}'")
    End Function
    Public Async Function VisionAssignmentLookupByVisionPeriodVisionWorkflowAsync(ByVal VisionPeriod As Guid, ByVal VisionWorkflow As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        ' Joins the two conditions with And inside the predicate, and the lookup then wraps the
        ' whole expression in parentheses.
        Return Await VisionAssignmentLookupAsync($"{tableName}.VisionPeriod = '{VisionPeriod}' And {tableName}.VisionWorkflow = '{VisionWorkflow}'")
    End Function
    Public Async Function VisionAssignmentLookupByVisionPeriodTeacherIDAsync(ByVal VisionPeriod As Guid, ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.VisionPeriod = '{VisionPeriod}' And {tableName}.TeacherID = '{TeacherID}'")
    End Function
    ''' <summary>
    ''' Takes a non-nullable Partner, unlike the remote
    ''' GetVisionAssignmentModelListByVisionPeriodPartnerAsync, so a key value is always quoted into
    ''' the SQL.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByVisionPeriodPartnerAsync(ByVal VisionPeriod As Guid, ByVal Partner As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.VisionPeriod = '{VisionPeriod}' And {tableName}.Partner = '{Partner}'")
    End Function
    Public Async Function VisionAssignmentLookupByVisionPeriodModeratorAsync(ByVal VisionPeriod As Guid, ByVal Moderator As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionAssignmentModel))
        Dim tableName = If(UseMasterDatabase, "tblVisionAssignmentMaster", "tblVisionAssignment")
        Return Await VisionAssignmentLookupAsync($"{tableName}.VisionPeriod = '{VisionPeriod}' And {tableName}.Moderator = '{Moderator}'")
    End Function
    ''' <summary>
    ''' Remote select for one period and workflow; no dependants mask is sent with this one.
    ''' </summary>
    Public Async Function Select_VisionAssignmentByPeriodVisionWorkflowAsync(ByVal VisionPeriod As Guid, ByVal VisionWorkflow As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel))
        Dim predicate = $"VisionPeriod={VisionPeriod}&VisionWorkflow={VisionWorkflow}"
        Return Await GetModelListAsync(Of VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel)("VisionAssignment/Select_VisionAssignmentByPeriodVisionWorkflow", predicate).ConfigureAwait(False)
    End Function
    Public Async Function Select_VisionAssignmentByTeacherAsync(ByVal TeacherID As Guid, ByVal VisionPeriod As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByTeacherModel))
        Dim predicate = $"TeacherID={TeacherID}&VisionPeriod={VisionPeriod}"
        Return Await GetModelListAsync(Of VisionAssignment_Select_VisionAssignmentByTeacherModel)("VisionAssignment/Select_VisionAssignmentByTeacher", predicate).ConfigureAwait(False)
    End Function

    'Get and Update Procedures
    Public Async Function GetVisionAssignmentModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentModelList", predicate).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches one model through GetModelAsync using the plain VisionAssignment route, with the key
    ''' and dependants mask in the predicate.
    ''' </summary>
    Public Async Function GetVisionAssignmentModelAsync(ByVal VisionAssignment As Guid, ByVal VisionAssignmentDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of VisionAssignmentModel))
        Dim predicate = $"VisionAssignment={VisionAssignment}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
        Return Await GetModelAsync(Of VisionAssignmentModel)("VisionAssignment", predicate).ConfigureAwait(False)
    End Function
#End Region

End Class
