' Keeps a local SQLite copy of leave types in sync with a remote service, and reads and writes
' that service through helpers inherited from TortenixBaseProxy. Every local method picks its
' table per instance: "tblLeaveType", or "tblLeaveTypeMaster" when UseMasterDatabase is set.
' ValidateLocalTable should run before the other local methods, because they assume the table
' already exists in its current shape. Rows pulled from the server through GetLeaveTypeToSyncAsync
' are meant to be written with RecordInSync True, while local edits use False so they carry a
' ModifiedDateTime. Lookups return only rows whose RecordDeleted flag is 0.
Imports System.Data.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class LeaveTypeProxy
    Inherits TortenixBaseProxy
#Region "Constructors"
    ''' <summary>
    ''' Sets no fields, so the API key and both flags keep the values the base class starts them
    ''' with.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' When omitted, UseUnauthorisedAPIService defaults to True here but to False in the
    ''' Boolean-only overload below, so which overload is called changes that flag.
    ''' </summary>
    Public Sub New(ByVal APIKey As String,
                   Optional ByVal UseMaster As Boolean = False,
                   Optional ByVal UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Leaves APIKey unset and only chooses the database and the API service flag.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean,
                   Optional ByVal UseUnauthorisedAPIService As Boolean = False)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region
#Region "Validation"
    ''' <summary>
    ''' Returns True when the table already existed at the expected version, and False when it had
    ''' to be created or rebuilt empty, so the caller can tell that a full reload is needed. Success
    ''' is False only when a version check, the drop or a create statement fails.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim sror As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' For example, with UseMasterDatabase True the name becomes "tblLeaveTypeMaster", and
        ' every later statement uses that name.
        Dim LeaveTypeTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            LeaveTypeTableName &= "Master"
        End If
        Using conn As New DatabaseConnection
            ' Any stored version that differs from this one, higher or lower, leads to a drop and
            ' rebuild that discards all local leave type rows.
            Dim ThisTableVersion As Integer = 1
            'Check that the table exists and if not or the version has changed regenerate the table.
            Dim svr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LeaveTypeTableName, conn.Connection)
            ' The version lookup's error is carried over into a Boolean reply, so the caller sees
            ' one reply type whichever check failed.
            If svr.Success = False Then Return svr.AsServerObjectReplyContext(Of Boolean)(False)
            Dim tsr As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LeaveTypeTableName, conn.Connection)
            If tsr.Success = False Then Return tsr
            ' There are two cases: a stored version of 0 with an existing table gives a drop and
            ' then a create, while a missing table goes straight to create.
            If svr.ReplyObject <> ThisTableVersion OrElse tsr.ReplyObject = False Then

                ' The drop runs only for an existing table, because a plain SQLite DROP TABLE
                ' fails on a table that is not there.
                If tsr.ReplyObject = True Then
                    'Drop the current table
                    Dim dsr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & LeaveTypeTableName & "", conn.Connection)
                    If dsr.Success = False Then
                        sror.Success = False
                        sror.ErrorContext = dsr.ErrorContext
                        Return sror
                    End If
                End If
                ' The statements run in list order with no transaction, so if one fails, the
                ' statements before it stay applied and the method returns the failure at once.
                Dim TableCMD As List(Of String) = LeaveTypeModel.GetCreateSQLite(Me.UseMasterDatabase)
                'Create the New LeaveType table
                For Each sql As String In TableCMD
                    Dim csr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
                    If csr.Success = False Then
                        sror.Success = False
                        sror.ErrorContext = csr.ErrorContext
                        Return sror
                    End If
                Next
                'Table has been recreated blank.
                sror.ReplyObject = False
            End If

        End Using
        ' sror.ReplyObject is still True here unless the rebuild branch above ran.
        Return sror
    End Function
#End Region
#Region "Read Models"
    ''' <summary>
    ''' Maps one row of the lookup query to a model; the LeaveType column holds text, so Guid.Parse
    ''' throws if a row holds anything other than a valid Guid string.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKLeaveTypeModel
        Return New LKLeaveTypeModel With {.LeaveType = Guid.Parse(CStr(sdr("LeaveType"))),
                               .LeaveTypeDsc = sdr("LeaveTypeDsc"),
                               .ColourHex = sdr("ColourHex"),
                               .Icon = sdr("Icon"),
                               .TakeFromAllowance = sdr("TakeFromAllowance"),
                               .NeedsApproval = sdr("NeedsApproval"),
                               .Archive = sdr("Archive")}
    End Function
#End Region
#Region "Lookups"
    ''' <summary>
    ''' Returns the bare select with no where clause, so LeaveTypeLookupAsync can append its own
    ''' filter and ordering.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim LeaveTypeTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            LeaveTypeTableName &= "Master"
        End If
        Return "Select * from " & LeaveTypeTableName & ""
    End Function
#End Region
#Region "Update Local Records"
    ''' <summary>
    ''' Upserts each model into the local table inside one transaction: a keyed select decides
    ''' between update and insert. The method returns as soon as any row fails.
    ''' </summary>
    Public Async Function UpdateLeaveTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal LeaveTypeModels As List(Of LeaveTypeModel)) As Task(Of ServerReplyContext)
        Dim srr As New ServerReplyContext
        Dim ThisTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            ThisTableName &= "Master"
        End If
        Using dbConn As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction. Any Return
            ' before the Commit below leaves the transaction uncommitted, so disposal rolls back
            ' every row already written in this call.
            Using sqlTrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
            'Prepare the commands
            Dim Checkcmd As New SqliteCommand("Select [LeaveType] from " & ThisTableName & " where LeaveType = @LeaveType", dbConn.Connection, sqlTrans)
            Checkcmd.CommandType = CommandType.Text
            ' The update sets every column except RecordDeleted, so a soft-deleted row stays
            ' deleted even when the server sends it again.
            Dim Updatecmd As New SqliteCommand("Update " & ThisTableName & " Set [LeaveType] = @LeaveType,[LeaveTypeDsc] = @LeaveTypeDsc,[ColourHex] = @ColourHex,[Icon] = @Icon,[TakeFromAllowance] = @TakeFromAllowance,[NeedsApproval] = @NeedsApproval,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LeaveType]= @LeaveType", dbConn.Connection, sqlTrans)
            Updatecmd.CommandType = CommandType.Text
            ' The three commands are built once and reused for each model; only their parameter
            ' collections are rebuilt per item.
            Dim Insertcmd As New SqliteCommand("Insert into " & ThisTableName & "([LeaveType],[LeaveTypeDsc],[ColourHex],[Icon],[TakeFromAllowance],[NeedsApproval],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LeaveType,@LeaveTypeDsc,@ColourHex,@Icon,@TakeFromAllowance,@NeedsApproval,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, sqlTrans)
            Insertcmd.CommandType = CommandType.Text
            Try
                For Each lt In LeaveTypeModels
                    Dim RecordExists As Boolean = False
                    ' Parameters are cleared first because the same command object is reused, and
                    ' adding "@LeaveType" a second time would give a duplicate parameter.
                    Checkcmd.Parameters.Clear()
                    ' The Guid is stored as its default ToString text, which is the same form
                    ' LeaveTypeLookupItemAsync matches against.
                    Checkcmd.Parameters.AddWithValue("@LeaveType", lt.LeaveType.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await Checkcmd.ExecuteReaderAsync
                            ' Only whether a row exists matters, so reading stops after the first
                            ' row.
                            While sdr.Read
                                RecordExists = True
                                Exit While
                            End While
                        End Using
                    Catch ex As Exception
                        srr.Success = False
                        srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Checkcmd)
                        Return srr
                    End Try
                    If RecordExists = True Then
                        Updatecmd.Parameters.Clear()
                        Updatecmd.Parameters.AddWithValue("@LeaveType", lt.LeaveType.ToString)
                        Updatecmd.Parameters.AddWithValue("@LeaveTypeDsc", lt.LeaveTypeDsc)
                        Updatecmd.Parameters.AddWithValue("@ColourHex", lt.ColourHex)
                        Updatecmd.Parameters.AddWithValue("@Icon", lt.Icon)
                        Updatecmd.Parameters.AddWithValue("@TakeFromAllowance", lt.TakeFromAllowance)
                        Updatecmd.Parameters.AddWithValue("@NeedsApproval", lt.NeedsApproval)
                        Updatecmd.Parameters.AddWithValue("@Archive", lt.Archive)

                        ' A row that came from the server gets a null ModifiedDateTime and
                        ' LastSyncDateTime set to now. A local edit gets ModifiedDateTime set to
                        ' now and keeps the model's own LastSyncDateTime. Both are written as text
                        ' in the form year-month-day hours:minutes:seconds.milliseconds.
                        If RecordInSync = True Then
                            Updatecmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            Updatecmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                        Else
                            Updatecmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            ' The model's LastSyncDateTime is passed through unchanged, so a local
                            ' edit does not advance the row's last sync time.
                            Updatecmd.Parameters.AddWithValue("@LastSyncDateTime", $"{lt.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                        End If

                        Try
                            Await Updatecmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srr.Success = False
                            srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Updatecmd)
                            Return srr
                        End Try
                    Else
                        ' The insert path takes the same parameters as the update, except that
                        ' RecordDeleted is written as the literal 0 in the SQL.
                        Insertcmd.Parameters.Clear()
                        Insertcmd.Parameters.AddWithValue("@LeaveType", lt.LeaveType.ToString)
                        Insertcmd.Parameters.AddWithValue("@LeaveTypeDsc", lt.LeaveTypeDsc)
                        Insertcmd.Parameters.AddWithValue("@ColourHex", lt.ColourHex)
                        Insertcmd.Parameters.AddWithValue("@Icon", lt.Icon)
                        Insertcmd.Parameters.AddWithValue("@TakeFromAllowance", lt.TakeFromAllowance)
                        Insertcmd.Parameters.AddWithValue("@NeedsApproval", lt.NeedsApproval)
                        Insertcmd.Parameters.AddWithValue("@Archive", lt.Archive)

                        ' Same timestamp rule as the update branch above, so new and existing rows
                        ' are stamped alike.
                        If RecordInSync = True Then
                            Insertcmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            Insertcmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                        Else
                            Insertcmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                            Insertcmd.Parameters.AddWithValue("@LastSyncDateTime", $"{lt.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                        End If

                        Try
                            Await Insertcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srr.Success = False
                            srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Insertcmd)
                            Return srr
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' This handler catches failures outside the three inner handlers, such as binding
                ' a parameter, and records the connection string instead of a command.
                srr.Success = False
                srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                srr.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                Return srr
            End Try
            ' The commit is reached only after every model has been written, so the list is saved
            ' as a whole or not at all.
            sqlTrans.Commit()
            End Using
        End Using
        Return srr
    End Function
    ''' <summary>
    ''' Removes one leave type locally. When RecordInSync is True the row is physically deleted.
    ''' Otherwise it is flagged with RecordDeleted = 1, which hides it from LeaveTypeLookupAsync but
    ''' keeps the row in the table.
    ''' </summary>
    Public Async Function DeleteLeaveTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal LeaveType As Guid) As Task(Of ServerReplyContext)
        Dim srr As New ServerReplyContext
        Dim ThisTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            ThisTableName &= "Master"
        End If
        Using dbConn As New DatabaseConnection
            Using sqlTrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                ' A failure in either branch is recorded in srr without leaving the method, so
                ' execution still continues to the commit below.
                If RecordInSync = True Then
                    'Purging
                    Using Purge As New SqliteCommand("Delete from " & ThisTableName & " where [LeaveType] = @LeaveType", dbConn.Connection, sqlTrans)
                        Purge.CommandType = CommandType.Text
                        Try
                            Purge.Parameters.AddWithValue("@LeaveType", LeaveType.ToString)
                            Await Purge.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srr.Success = False
                            srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Purge)
                        End Try
                    End Using
                Else
                    Using Delete As New SqliteCommand("Update " & ThisTableName & " Set RecordDeleted = 1 where [LeaveType] = @LeaveType", dbConn.Connection, sqlTrans)
                        Delete.CommandType = CommandType.Text
                        Try
                            Delete.Parameters.AddWithValue("@LeaveType", LeaveType.ToString)
                            Await Delete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srr.Success = False
                            srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Delete)
                        End Try
                    End Using

                End If
                ' The single statement above is the only write in this transaction.
                sqlTrans.Commit()
            End Using
        End Using
        Return srr
    End Function
    ''' <summary>
    ''' Applies the same purge or soft-delete rule as DeleteLeaveTypeToSyncAsync to many leave types
    ''' in one statement, with the keys written into an IN list.
    ''' </summary>
    Public Async Function DeleteLeaveTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLeaveTypeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim srr As New ServerReplyContext
        Dim ThisTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            ThisTableName &= "Master"
        End If
        ' For two Guids g1 and g2 the loop builds 'g1','g2'; the comma is added only once tmpGuids
        ' is not empty, so the list never starts with a separator.
        Dim tmpGuids As String = ""
        For Each stgd As Guid In syncLeaveTypeGuids
            If tmpGuids <> "" Then
                tmpGuids &= ","
            End If
            tmpGuids &= "'" & stgd.ToString & "'"
        Next
        Using dbConn As New DatabaseConnection
            Dim sqlTrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
            If RecordInSync = True Then
                'Purging
                Using Purge As New SqliteCommand("Delete from " & ThisTableName & " where [LeaveType] In (" & tmpGuids & ")", dbConn.Connection, sqlTrans)
                    Purge.CommandType = CommandType.Text
                    Try
                        Await Purge.ExecuteNonQueryAsync
                    Catch ex As Exception
                        srr.Success = False
                        srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Purge)
                    End Try
                End Using
            Else
                Using Delete As New SqliteCommand("Update " & ThisTableName & " Set RecordDeleted = 1 where [LeaveType] In (" & tmpGuids & ")", dbConn.Connection, sqlTrans)
                    Delete.CommandType = CommandType.Text
                    Try
                        Await Delete.ExecuteNonQueryAsync
                    Catch ex As Exception
                        srr.Success = False
                        srr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        srr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Delete)
                    End Try
                End Using

            End If
            sqlTrans.Commit()
        End Using
        Return srr
    End Function
#End Region
#Region "Get OnAccount"
    ''' <summary>
    ''' Reads the non-deleted rows as lookup models, with an optional raw SQL Predicate that callers
    ''' must write against the table name this instance uses. Errors set Success to False and are
    ''' returned rather than thrown.
    ''' </summary>
    Public Async Function LeaveTypeLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLeaveTypeModel))
        Dim slr As New ServerLKModelListReplyContext(Of LKLeaveTypeModel)
        Dim lk As New List(Of LKLeaveTypeModel)
        Dim ThisTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            ThisTableName &= "Master"
        End If
        Dim OrderBy As String = ""
        Dim SQL As String = ""
        OrderBy = Me.GetLookupListSortOrder
        ' The base class sort order is used when it gives one; it must be a complete "order by"
        ' clause, because it is appended as is. Otherwise rows are sorted by description.
        If OrderBy = "" Then
            OrderBy = "order by " & ThisTableName & ".LeaveTypeDsc"
        End If
        SQL = Me.LookupSQL
        'Add Filter
        If Predicate = "" Then
            SQL &= " where " & ThisTableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' deletion filter: "A or B" becomes "where (A or B) and tblLeaveType.RecordDeleted =
            ' 0".
            SQL &= " where (" & Predicate & ") and " & ThisTableName & ".RecordDeleted = 0 " & OrderBy
        End If
        Using sqlConn As New DatabaseConnection
            Using sqlCmd As New SqliteCommand(SQL, sqlConn.Connection)
                Try
                    sqlCmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row goes through the shared ReadLookup, so a row with an
                            ' invalid LeaveType fails the whole lookup through the Catch below.
                            lk.Add(LeaveTypeProxy.ReadLookup(sdr))

                        End While
                    End Using
                    slr.ModelList = lk

                    Return slr
                Catch ex As Exception
                    slr.Success = False
                    slr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    slr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                    Return slr
                End Try
            End Using
        End Using

    End Function
    ''' <summary>
    ''' Fetches one lookup model by key by reusing LeaveTypeLookupAsync with an equality predicate,
    ''' so soft-deleted rows are never returned here either.
    ''' </summary>
    Public Async Function LeaveTypeLookupItemAsync(ByVal LeaveType As Guid) As Task(Of ServerLKModelReplyContext(Of LKLeaveTypeModel))
        Dim sror As New ServerLKModelReplyContext(Of LKLeaveTypeModel)
        Dim LeaveTypeTableName As String = "tblLeaveType"
        If Me.UseMasterDatabase = True Then
            LeaveTypeTableName &= "Master"
        End If
        ' String.Format renders the Guid in its default hyphenated form, which matches the text
        ' written by the sync methods, giving for example tblLeaveType.LeaveType = 'g1'.
        Dim OnIDAccount As String = String.Format(LeaveTypeTableName & ".LeaveType = '{0}'", LeaveType)
        Dim slr As ServerLKModelListReplyContext(Of LKLeaveTypeModel) = Await LeaveTypeLookupAsync(OnIDAccount)
        If slr.Success = True Then
            ' FirstOrDefault leaves Model as Nothing when no matching row exists, and the reply
            ' still counts as a success.
            sror.Model = slr.ModelList.FirstOrDefault
        Else
            sror.SetError(slr.ErrorContext, "")
        End If
        Return sror
    End Function

#End Region
#Region "Get Model List"
    ''' <summary>
    ''' With the defaults the query string is "IncludeArchive=False&amp;Offset=0&amp;Take=10000",
    ''' which is passed with the route to the base class list helper.
    ''' </summary>
    Public Async Function GetLeaveTypeModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LeaveTypeModel))
        Dim QrySB As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of LeaveTypeModel)("LeaveType/GetLeaveTypeModelList", QrySB).ConfigureAwait(False)
    End Function
    Public Async Function GetLeaveTypeModelAsync(ByVal LeaveType As Guid) As Task(Of ServerModelReplyContext(Of LeaveTypeModel))
        ' The key is sent as "LeaveType=" followed by the Guid's default string form.
        Dim QrySB As String = String.Format("LeaveType={0}", LeaveType)
        Return Await GetModelAsync(Of LeaveTypeModel)("LeaveType", QrySB).ConfigureAwait(False)
    End Function
#End Region
#Region "Update Model"

    ''' <summary>
    ''' AcceptAllChanges is called only after the server reports success, so a failed call leaves
    ''' the model's change state as it was.
    ''' </summary>
    Public Async Function UpdateLeaveTypeModelAsync(ByVal LeaveTypeModel As LeaveTypeModel) As Task(Of ServerReplyContext)
        Dim sror As ServerReplyContext = Await UpdateModelAsync(Of LeaveTypeModel)("LeaveType", LeaveTypeModel).ConfigureAwait(False)
        If sror.Success = True Then
            LeaveTypeModel.AcceptAllChanges()
        End If
        Return sror
    End Function
    Public Async Function UpdateLeaveTypeModelListAsync(ByVal LeaveTypeModels As List(Of LeaveTypeModel)) As Task(Of ServerReplyContext)
        If LeaveTypeModels.Count > 0 Then
            ' Only models that are added, modified or deleted are sent. When none qualify, the
            ' call is still made, with an empty list.
            Dim srr As ServerReplyContext = Await UpdateModelListAsync(Of LeaveTypeModel)("LeaveType", LeaveTypeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList).ConfigureAwait(False)
            If srr.Success = True Then
                ' On success every model in the input has its changes accepted, including the
                ' unchanged ones that were not sent.
                For Each m In LeaveTypeModels
                    m.AcceptAllChanges()
                Next
            End If
            Return srr
        Else
            ' An empty input makes no server call and returns a new, default reply.
            Return New ServerReplyContext
        End If

    End Function
#End Region
#Region "GetModelsToSync"

    ''' <summary>
    ''' Pages through server-side leave type changes since LastSyncDateTime by passing every
    ''' argument to the base class sync helper under the "LeaveType" route.
    ''' </summary>
    Public Async Function GetLeaveTypeToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LeaveTypeModel))
        Return Await GetToSyncAsync(Of LeaveTypeModel)("LeaveType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

#Region "Update Local Record From Server"

    Public Async Function UpdateLeaveTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal LeaveTypeModel As LeaveTypeModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a list, so it goes through the same transactional upsert and
        ' timestamp rules as a batch.
        Return Await UpdateLeaveTypeListToSyncAsync(RecordInSync, New List(Of LeaveTypeModel) From {LeaveTypeModel})
    End Function
#End Region
End Class
