' Reads and writes contact association records by two routes: the remote service, through the base
' proxy's GetModelListAsync, GetModelAsync, UpdateModelAsync, UpdateModelListAsync and
' GetToSyncAsync helpers, and a local SQLite cache table. The cache table is
' tblContactAssociation, or tblContactAssociationMaster when UseMasterDatabase is set, and every
' local method picks its table by that flag. ValidateLocalTable should run first so that the table
' exists at the expected version. The sync methods then upsert or delete cache rows and stamp
' them. The lookup methods read rows back through LookupSQL and ReadLookup and hide soft-deleted
' rows. Most failures come back inside reply contexts, with the failing SQLite command documented
' in AdditionalInformation.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection

Public Class ContactAssociationProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Sets the key used for service calls and picks the master or normal cache table.
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' that takes no key, so the two overloads differ on that flag when it is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no APIKey, so service calls rely on whatever key the base proxy already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
#Region "Local Database"
    ''' <summary>
    ''' Makes sure the local cache table exists at the expected version. A successful reply with
    ''' ReplyObject False means the table was (re)created. A failed reply comes from the version
    ''' check, the existence check, the drop or the create.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, which means the table already matched. Only the rebuild branch
        ' below sets it to False.
        Dim replyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The same base name plus "Master" rule is repeated in every local method, so a table
        ' rename has to be made in each of them.
        Dim ContactAssociationTable As String = "tblContactAssociation"
        If UseMasterDatabase = True Then ContactAssociationTable &= "Master"

        Using dbConn As New DatabaseConnection

            ' This is the schema version the cache table must report. If it is raised, every
            ' existing cache table whose stored version differs is dropped and rebuilt on the next
            ' validation, and its cached rows are lost.
            Dim versionno As Integer = 1

            ' The stored version is read before the existence check, so a failure here returns
            ' before anything else is touched. The reply is converted to a Boolean reply carrying
            ' False.
            Dim rc As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(ContactAssociationTable, dbConn.Connection)
            If rc.Success = False Then
                '   a problem occurred but don't interrupt the process
                replyContext = rc.AsServerObjectReplyContext(Of Boolean)(False)
                Return replyContext
            End If

            ' A failed existence check is returned as it is, because it already has the Boolean
            ' reply type this method returns.
            Dim trc As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(ContactAssociationTable, dbConn.Connection)
            If trc.Success = False Then
                Return trc
            End If

            ' The table is rebuilt when the stored version is not 1 or when the table is missing.
            ' For example, a stored version of 0 with the table present leads to a drop followed
            ' by a create.
            If rc.ReplyObject <> versionno OrElse trc.ReplyObject = False Then
                ' The drop is only attempted when the table exists, so a missing table goes
                ' straight to creation.
                If trc.ReplyObject = True Then
                    '   drop table
                    Dim rc2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & ContactAssociationTable & "", dbConn.Connection)
                    If rc2.Success = False Then
                        replyContext.Success = False
                        replyContext.ErrorContext = rc2.ErrorContext

                        Return replyContext
                    End If
                End If
                ' The model supplies the create statements as an ordered list, and they run one by
                ' one. The loop stops at the first failure, and statements that already ran stay
                ' applied because they are not wrapped in a transaction.
                Dim CreateTableSQL As List(Of String) = ContactAssociationModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In CreateTableSQL
                    Dim crc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbConn.Connection)
                    If crc.Success = False Then
                        replyContext.Success = False
                        replyContext.ErrorContext = crc.ErrorContext
                        Return replyContext
                    End If
                Next

                ' False tells the caller that the table is new and empty, so it may need a full
                ' resync.
                replyContext.ReplyObject = False
            End If
        End Using

        Return replyContext
    End Function

#End Region
#Region "Lookups"
    ''' <summary>
    ''' Maps one row of the LookupSQL result to a lookup model, reading each column by name, so
    ''' every name used here must be in LookupSQL's select list. Key columns are stored as text and
    ''' parsed with Guid.Parse, which throws on a malformed value. Columns that can be null, such as
    ''' JobRole, Persona and the two descriptions from the left joins, go through
    ''' ReadSQLiteNullable. The other columns are assigned directly from the reader.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactAssociationModel
        Return New LKContactAssociationModel() With {
        .ContactAssociation = Guid.Parse(sdr("ContactAssociation")) _
        , .ContactID = Guid.Parse(sdr("ContactID")) _
        , .ChildContactID = Guid.Parse(sdr("ChildContactID")) _
        , .JobRole = ReadSQLiteNullable(Of Guid)(sdr("JobRole"), "Guid") _
        , .IsPrimaryContact = sdr("IsPrimaryContact") _
        , .JobTitle = sdr("JobTitle") _
        , .Persona = ReadSQLiteNullable(Of Guid)(sdr("Persona"), "Guid") _
        , .PortalAccess = sdr("PortalAccess") _
        , .Email = sdr("Email") _
        , .SignSLAs = sdr("SignSLAs") _
        , .ContactName = sdr("ContactName") _
        , .Title = sdr("Title") _
        , .FirstName = sdr("FirstName") _
        , .LastName = sdr("LastName") _
        , .Mobile1 = sdr("Mobile1") _
        , .ZendevioContactID = ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid") _
        , .JobRoleDsc = ReadSQLiteNullable(Of String)(sdr("JobRoleDsc"), "String") _
        , .PersonaDsc = ReadSQLiteNullable(Of String)(sdr("PersonaDsc"), "String") _
        , .Tags = sdr("Tags")
        }
    End Function

    ''' <summary>
    ''' Builds the joined select that ReadLookup consumes. The two inner joins on tblContact drop
    ''' any association whose parent or child contact is missing from the cache. The left joins keep
    ''' rows without a job role or persona and return null descriptions for them. The text ends
    ''' after the last join because ContactAssociationLookupAsync appends its own where and order
    ''' clauses directly.
    ''' </summary>
    Public Function LookupSQL() As String

        Return TransformLookupSQL("Select tblContactAssociation.ContactAssociation,
			tblContactAssociation.ContactID,
			tblContactAssociation.ChildContactID,
			tblContactAssociation.JobRole,
			tblContactAssociation.IsPrimaryContact,
			tblContactAssociation.JobTitle,
			tblContactAssociation.Persona,
			tblContactAssociation.PortalAccess,
			tblContactAssociation.Email,
			tblContactAssociation.SignSLAs,
			P.ContactName,
			C.Title,
			C.FirstName,
			C.LastName,
			C.Mobile1,
			C.ZendevioContactID,
			tblJobRole.JobRoleDsc,
			tblPersona.PersonaDsc,
			tblContactAssociation.Tags
			from tblContactAssociation
			inner join tblContact C on C.ContactID=tblContactAssociation.ChildContactID
			inner join tblContact P on P.ContactID=tblContactAssociation.ContactID
			left join tblJobRole on tblJobRole.JobRole=tblContactAssociation.JobRole
			left join tblPersona on tblPersona.Persona=tblContactAssociation.Persona
		", UseMasterDatabase)
    End Function

    Public Async Function SelectByEmailAsync(Organisation As Guid, Email As String) As Task(Of ServerModelListReplyContext(Of ContactAssociation_SelectByEmailModel))

        ' The email is URI-escaped so that characters such as & or + do not split or change the
        ' query string, and a Nothing email is sent as an empty value.
        Dim args As String = $"Organisation={Organisation}&Email={Uri.EscapeDataString(If(Email, ""))}"

        Dim ReplyContext As ServerModelListReplyContext(Of ContactAssociation_SelectByEmailModel) =
                                                           Await GetModelListAsync(Of ContactAssociation_SelectByEmailModel)("ContactAssociation/SelectByEmail",
                                                           args).ConfigureAwait(False)

        Return ReplyContext

    End Function

    ''' <summary>
    ''' The request is handled entirely by the service, and the persona Guid is formatted into the
    ''' query string.
    ''' </summary>
    Public Async Function GetContactAssociationModelListByPersonaAsync(Persona As System.Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Return Await GetModelListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationModelListByPersona", $"Persona={Persona}").ConfigureAwait(False)
    End Function

    Public Async Function UpdateContactAssociationModelAsync(ContactAssociationModel As ContactAssociationModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateModelAsync(Of ContactAssociationModel)("ContactAssociation", ContactAssociationModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful save, so a failed save leaves the model
        ' marked as changed and it can be sent again.
        If ReplyContext.Success Then
            ContactAssociationModel.AcceptAllChanges()
        End If
        Return ReplyContext
    End Function

    Public Async Function UpdateContactAssociationModelListAsync(ContactAssociationModels As List(Of ContactAssociationModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new default reply without contacting the service. A Nothing list
        ' throws here, at the Count call.
        If ContactAssociationModels.Count > 0 Then
            ' Only rows that are added, modified or deleted are sent. If none have changed, an
            ' empty list is still passed to UpdateModelListAsync.
            Dim ContactAssociationModelsToSave As List(Of ContactAssociationModel) = ContactAssociationModels.Where(Function(m As ContactAssociationModel) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim ReplyContext As ServerReplyContext = Await UpdateModelListAsync(Of ContactAssociationModel)("ContactAssociation", ContactAssociationModelsToSave).ConfigureAwait(False)

            If ReplyContext.Success Then
                ' Changes are accepted only on the filtered rows that were actually sent, and only
                ' when the whole batch succeeded.
                For Each ContactAssociationModel In ContactAssociationModelsToSave
                    ContactAssociationModel.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Fetches one page of changed records from the service by passing the offset, take, customer,
    ''' owner and split mode straight to GetToSyncAsync under the ContactAssociation route.
    ''' </summary>
    Public Async Function GetContactAssociationToSyncAsync(LastSyncDateTime As DateTime,
                                                                Offset As Integer,
                                                                Take As Integer,
                                                                CustomerID As Guid,
                                                                Owner As Guid,
                                                                SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ContactAssociationModel))

        Return Await GetToSyncAsync(Of ContactAssociationModel)("ContactAssociation",
                                                                        LastSyncDateTime,
                                                                        Offset,
                                                                        Take,
                                                                        CustomerID,
                                                                        Owner,
                                                                        SyncSplitMode).ConfigureAwait(False)

    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch writes follow the same
    ''' upsert and stamping rules.
    ''' </summary>
    Public Async Function UpdateContactAssociationToSyncAsync(RecordInSync As Boolean, ContactAssociationModel As ContactAssociationModel) As Task(Of ServerReplyContext)
        Return Await UpdateContactAssociationListToSyncAsync(RecordInSync, New List(Of ContactAssociationModel) From {ContactAssociationModel})
    End Function
    ''' <summary>
    ''' Upserts service records into the cache table inside one transaction. For each model it
    ''' checks whether the key exists, then runs an update or an insert, and it commits only after
    ''' every row succeeds. An exception returns before Commit, and disposing an uncommitted
    ''' SqliteTransaction rolls it back, so the batch is written in full or not at all.
    ''' </summary>
    Public Async Function UpdateContactAssociationListToSyncAsync(RecordInSync As Boolean, ContactAssociationModels As List(Of ContactAssociationModel)) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext
        Dim ContactAssociationTable As String = "tblContactAssociation"
        If UseMasterDatabase = True Then ContactAssociationTable &= "Master"

        Using dbConn As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' write lock is taken at the first write rather than at the start.
            Using dbtrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Their parameters
                ' are cleared before each use so that values from the previous row do not carry
                ' over.
                Dim selectCMD As New SqliteCommand("Select [ContactAssociation] from " & ContactAssociationTable & " where ContactAssociation = @ContactAssociation", dbConn.Connection, dbtrans)
                selectCMD.CommandType = CommandType.Text
                Dim updateCMD As New SqliteCommand("Update " & ContactAssociationTable & " Set [ContactAssociation] = @ContactAssociation,[ContactID] = @ContactID,[ChildContactID] = @ChildContactID,[JobRole] = @JobRole,[IsPrimaryContact] = @IsPrimaryContact,[JobTitle] = @JobTitle,[Persona] = @Persona,[Tags] = @Tags,[PortalAccess] = @PortalAccess,[Email] = @Email,[SignSLAs] = @SignSLAs,[ConfirmDiary] = @ConfirmDiary,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactAssociation]= @ContactAssociation", dbConn.Connection, dbtrans)
                updateCMD.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0. The update statement never changes
                ' RecordDeleted, so a soft-deleted row stays hidden when it is later updated.
                Dim insertCMD As New SqliteCommand("Insert into " & ContactAssociationTable & "([ContactAssociation],[ContactID],[ChildContactID],[JobRole],[IsPrimaryContact],[JobTitle],[Persona],[Tags],[PortalAccess],[Email],[SignSLAs],[ConfirmDiary],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactAssociation,@ContactID,@ChildContactID,@JobRole,@IsPrimaryContact,@JobTitle,@Persona,@Tags,@PortalAccess,@Email,@SignSLAs,@ConfirmDiary,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, dbtrans)
                insertCMD.CommandType = CommandType.Text

                Try
                    For Each ContactAssociationModel As ContactAssociationModel In ContactAssociationModels
                        Dim RecordExists As Boolean = False
                        ' The key is bound as Guid.ToString text, which matches how keys are
                        ' written and how the lookups compare them.
                        selectCMD.Parameters.Clear()
                        selectCMD.Parameters.AddWithValue("@ContactAssociation", ContactAssociationModel.ContactAssociation.ToString)
                        Try
                            ' Any returned row means the key is already cached. The loop reads to
                            ' the end so that the reader is finished before the update or insert
                            ' runs on the same connection.
                            Using sdr As SqliteDataReader = Await selectCMD.ExecuteReaderAsync
                                While sdr.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)
                            Return replyContext
                        End Try

                        If RecordExists Then
                            updateCMD.Parameters.Clear()
                            Try
                                updateCMD.Parameters.AddWithValue("@ContactAssociation", ContactAssociationModel.ContactAssociation.ToString)
                                updateCMD.Parameters.AddWithValue("@ContactID", ContactAssociationModel.ContactID.ToString)
                                updateCMD.Parameters.AddWithValue("@ChildContactID", ContactAssociationModel.ChildContactID.ToString)
                                updateCMD.Parameters.AddWithValue("@JobRole", SetSQLiteNullable(ContactAssociationModel.JobRole, "Guid"))
                                updateCMD.Parameters.AddWithValue("@IsPrimaryContact", ContactAssociationModel.IsPrimaryContact)
                                updateCMD.Parameters.AddWithValue("@JobTitle", ContactAssociationModel.JobTitle)
                                updateCMD.Parameters.AddWithValue("@Persona", SetSQLiteNullable(ContactAssociationModel.Persona, "Guid"))
                                updateCMD.Parameters.AddWithValue("@Tags", ContactAssociationModel.Tags)
                                updateCMD.Parameters.AddWithValue("@PortalAccess", ContactAssociationModel.PortalAccess)
                                updateCMD.Parameters.AddWithValue("@Email", ContactAssociationModel.Email)
                                updateCMD.Parameters.AddWithValue("@SignSLAs", ContactAssociationModel.SignSLAs)
                                updateCMD.Parameters.AddWithValue("@ConfirmDiary", ContactAssociationModel.ConfirmDiary)
                                ' RecordInSync True means the row now matches the service.
                                ' ModifiedDateTime is cleared and LastSyncDateTime is set to the
                                ' current local time.
                                If RecordInSync Then
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as text in the pattern yyyy-MM-dd
                                    ' HH:mm:ss.fff, with milliseconds, so plain string comparison
                                    ' orders them correctly.
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    ' For a local change, ModifiedDateTime is stamped with the
                                    ' current time to mark a pending edit, and the model's own
                                    ' LastSyncDateTime is kept.
                                    updateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    updateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{ContactAssociationModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await updateCMD.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                                Return replyContext
                            End Try
                        Else
                            Try
                                insertCMD.Parameters.Clear()
                                insertCMD.Parameters.AddWithValue("@ContactAssociation", ContactAssociationModel.ContactAssociation.ToString)
                                insertCMD.Parameters.AddWithValue("@ContactID", ContactAssociationModel.ContactID.ToString)
                                insertCMD.Parameters.AddWithValue("@ChildContactID", ContactAssociationModel.ChildContactID.ToString)
                                insertCMD.Parameters.AddWithValue("@JobRole", SetSQLiteNullable(ContactAssociationModel.JobRole, "Guid"))
                                insertCMD.Parameters.AddWithValue("@IsPrimaryContact", ContactAssociationModel.IsPrimaryContact)
                                insertCMD.Parameters.AddWithValue("@JobTitle", ContactAssociationModel.JobTitle)
                                insertCMD.Parameters.AddWithValue("@Persona", SetSQLiteNullable(ContactAssociationModel.Persona, "Guid"))
                                insertCMD.Parameters.AddWithValue("@Tags", ContactAssociationModel.Tags)
                                insertCMD.Parameters.AddWithValue("@PortalAccess", ContactAssociationModel.PortalAccess)
                                insertCMD.Parameters.AddWithValue("@Email", ContactAssociationModel.Email)
                                insertCMD.Parameters.AddWithValue("@SignSLAs", ContactAssociationModel.SignSLAs)
                                insertCMD.Parameters.AddWithValue("@ConfirmDiary", ContactAssociationModel.ConfirmDiary)
                                ' The insert uses the same stamping rule as the update, so a row
                                ' has the same sync state whether it was new or already cached.
                                If RecordInSync Then
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    insertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    insertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{ContactAssociationModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await insertCMD.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCMD)
                                Return replyContext
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This catch handles exceptions thrown outside the per-command try blocks. It
                    ' records the connection string instead of a command text.
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    replyContext.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                    Return replyContext
                End Try
                ' Commit is reached only when every model was written without an early return.
                dbtrans.Commit()
            End Using
        End Using
        Return replyContext
    End Function

    ''' <summary>
    ''' Removes one association from the cache. RecordInSync True hard-deletes the row. Otherwise
    ''' the row is soft-deleted with RecordDeleted = 1, which hides it from the lookups, since they
    ''' filter on RecordDeleted = 0, while the row is kept. An error is stored in the reply rather
    ''' than thrown, and the method then carries on to Commit.
    ''' </summary>
    Public Async Function DeleteContactAssociationToSyncAsync(
                                             RecordInSync As Boolean,
                                             ContactAssociation As Guid) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext
        Dim ContactAssociationTable As String = "tblContactAssociation"
        If UseMasterDatabase = True Then ContactAssociationTable &= "Master"

        Using dbConn As New DatabaseConnection
            Using dbtrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " & ContactAssociationTable & " where [ContactAssociation] = @ContactAssociation", dbConn.Connection, dbtrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ContactAssociation", ContactAssociation.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try

                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & ContactAssociationTable & " Set RecordDeleted = 1 where [ContactAssociation] = @ContactAssociation", dbConn.Connection, dbtrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ContactAssociation", ContactAssociation.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                dbtrans.Commit()
            End Using
        End Using
        Return replyContext


    End Function

    ''' <summary>
    ''' Deletes or soft-deletes several associations with one statement, choosing the mode by
    ''' RecordInSync in the same way as the single-key version. The keys are written into an IN list
    ''' instead of being bound as parameters.
    ''' </summary>
    Public Async Function DeleteContactAssociationListToSyncAsync(
                                             RecordInSync As Boolean,
                                             syncContactAssociationGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext
        Dim ContactAssociationTable As String = "tblContactAssociation"
        If UseMasterDatabase = True Then ContactAssociationTable &= "Master"
        ' The list is built with a comma before every key except the first. Two Guids a and b give
        ' 'a','b'. Each key is a Guid string, so it holds only hex digits and hyphens inside the
        ' quotes.
        Dim ContactAssociationList As String = ""
        For Each ContactAssociation In syncContactAssociationGuids
            If ContactAssociationList <> "" Then
                ContactAssociationList &= ","
            End If
            ContactAssociationList &= "'" & ContactAssociation.ToString & "'"
        Next
        Using dbConn As New DatabaseConnection
            Using dbtrans As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' The quoted text keys are compared with the stored text values of
                    ' ContactAssociation.
                    Using cmd As New SqliteCommand("Delete from " & ContactAssociationTable & " where [ContactAssociation] In (" & ContactAssociationList & ")", dbConn.Connection, dbtrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try

                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & ContactAssociationTable & " Set RecordDeleted = 1 where [ContactAssociation] In (" & ContactAssociationList & ")", dbConn.Connection, dbtrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                dbtrans.Commit()
            End Using
        End Using
        Return replyContext


    End Function
    ''' <summary>
    ''' Returns the non-deleted lookup rows, in the order given by the caller or by a default order.
    ''' Predicate is a raw SQL fragment that is spliced into the where clause unchanged. The typed
    ''' lookup helpers below build it from a table-qualified column and a quoted Guid.
    ''' </summary>
    Public Async Function ContactAssociationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKContactAssociationModel))
        Dim replyContext As New ServerLKModelListReplyContext(Of LKContactAssociationModel)
        Dim ContactAssociations As New List(Of LKContactAssociationModel)
        Dim ContactAssociationTable As String = "tblContactAssociation"
        If UseMasterDatabase = True Then ContactAssociationTable &= "Master"
        Dim sql As String = ""
        ' An empty sort from GetLookupListSortOrder falls back to ordering by ContactID on the
        ' cache table.
        Dim sort As String = GetLookupListSortOrder()
        If sort = "" Then
            sort = "order by " & ContactAssociationTable & ".ContactID"
        End If
        sql = LookupSQL()

        ' With no predicate, only the soft-delete filter is applied.
        If Predicate = "" Then
            sql &= " where " & ContactAssociationTable & ".RecordDeleted = 0 " & sort
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' deleted filter. For example, "A or B" becomes "where (A or B) and ….RecordDeleted =
            ' 0".
            sql &= " where (" & Predicate & ") and " & ContactAssociationTable & ".RecordDeleted = 0 " & sort
        End If


        Using dbConn As New DatabaseConnection
            Using selectCMD As New SqliteCommand(sql, dbConn.Connection)
                Try
                    selectCMD.CommandType = CommandType.Text
                    ' Each row is mapped by ReadLookup. No match gives an empty ModelList rather
                    ' than Nothing.
                    Using sdr As SqliteDataReader = Await selectCMD.ExecuteReaderAsync
                        While sdr.Read
                            ContactAssociations.Add(ReadLookup(sdr))
                        End While
                    End Using
                    replyContext.ModelList = ContactAssociations
                    Return replyContext
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString())
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)
                    Return replyContext
                End Try
            End Using
        End Using
    End Function

    Public Async Function SelectByPartnerOrChildAsync(Partner As Guid,
     Associate As Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociation_SelectByPartnerOrChildModel))

        Return Await GetModelListAsync(Of ContactAssociation_SelectByPartnerOrChildModel)("ContactAssociation/SelectByPartnerOrChild",
                                                                        $"Partner={Partner}&Associate={Associate}").ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Finds a single association by its key by reusing the filtered list lookup, so soft-deleted
    ''' rows are not returned.
    ''' </summary>
    Public Async Function ContactAssociationLookupItemAsync(ContactAssociation As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKContactAssociationModel))
        Dim replyContext As New ServerLKModelReplyContext(Of LKContactAssociationModel)
        Dim ContactAssociationTable As String = If(UseMasterDatabase, "tblContactAssociationMaster", "tblContactAssociation")

        ' The Guid is formatted inside single quotes so that it compares with the stored text key.
        Dim rc As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationLookupAsync($"{ContactAssociationTable}.ContactAssociation = '{ContactAssociation}'")
        If rc.Success Then
            ' FirstOrDefault yields Nothing when no row matched, so callers must check Model for
            ' Nothing even when Success is set.
            replyContext.Model = rc.ModelList.FirstOrDefault
        Else
            ' The list lookup's error is copied into this single-item reply, so callers see the
            ' original database error.
            replyContext.SetError(rc.ErrorContext, "")
        End If

        Return replyContext
    End Function
    ''' <summary>
    ''' Lists the associations whose ChildContactID matches, by sending a quoted-Guid predicate
    ''' through ContactAssociationLookupAsync. The deleted filter and the default sort still apply.
    ''' </summary>
    Public Async Function ContactAssociationLookupByChildContactIDAsync(ChildContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactAssociationModel))
        Dim ChildableTable As String = If(UseMasterDatabase, "tblContactAssociationMaster", "tblContactAssociation")
        Return Await ContactAssociationLookupAsync($"{ChildableTable}.ChildContactID = '{ChildContactID}'")

    End Function
    ''' <summary>
    ''' Lists the associations that use the given job role, with the same quoting and deleted filter
    ''' as the other lookup helpers.
    ''' </summary>
    Public Async Function ContactAssociationLookupByJobRoleAsync(JobRole As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactAssociationModel))

        Dim ChildableTable As String = If(UseMasterDatabase, "tblContactAssociationMaster", "tblContactAssociation")
        Return Await ContactAssociationLookupAsync($"{ChildableTable}.JobRole = '{JobRole}'")

    End Function

    ''' <summary>
    ''' Lists the associations whose parent ContactID matches. The result keeps the shared sort,
    ''' which defaults to ContactID order.
    ''' </summary>
    Public Async Function ContactAssociationLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactAssociationModel))

        Dim ChildableTable As String = If(UseMasterDatabase, "tblContactAssociationMaster", "tblContactAssociation")
        Return Await ContactAssociationLookupAsync($"{ChildableTable}.ContactID = '{ContactID}'")

    End Function

    ''' <summary>
    ''' Lists the associations that hold the given persona. Rows with a null Persona never match the
    ''' quoted Guid.
    ''' </summary>
    Public Async Function ContactAssociationLookupByPersonaAsync(Persona As Guid) As Task(Of ServerLKModelListReplyContext(Of LKContactAssociationModel))

        Dim ChildableTable As String = If(UseMasterDatabase, "tblContactAssociationMaster", "tblContactAssociation")
        Return Await ContactAssociationLookupAsync($"{ChildableTable}.Persona = '{Persona}'")

    End Function


#End Region
#Region "GetModel"

    ''' <summary>
    ''' The defaults produce the query IncludeArchive=False&amp;Offset=0&amp;Take=10000, since
    ''' Boolean formats as False or True. Callers page through the list by raising Offset by Take.
    ''' </summary>
    Public Async Function GetContactAssociationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Return Await GetModelListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationModelList", $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}").ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one association from the service by key. Whether a missing key is reported is
    ''' decided by GetModelAsync's reply.
    ''' </summary>
    Public Async Function GetContactAssociationModelAsync(ContactAssociation As System.Guid) As Task(Of ServerModelReplyContext(Of ContactAssociationModel))
        Return Await GetModelAsync(Of ContactAssociationModel)("ContactAssociation", $"ContactAssociation={ContactAssociation}").ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This call goes to the service, not the local cache, so soft-deleted cache rows have no
    ''' effect on what it returns.
    ''' </summary>
    Public Async Function GetContactAssociationModelListByChildContactIDAsync(ChildContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Return Await GetModelListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationModelListByChildContactID", $"ChildContactID={ChildContactID}").ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends the job role Guid in its default hyphenated format as the JobRole query value.
    ''' </summary>
    Public Async Function GetContactAssociationModelListByJobRoleAsync(JobRole As System.Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Return Await GetModelListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationModelListByJobRole", $"JobRole={JobRole}").ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' This is the service counterpart of ContactAssociationLookupByContactIDAsync. It returns full
    ''' models rather than lookup rows.
    ''' </summary>
    Public Async Function GetContactAssociationModelListByContactIDAsync(ContactID As System.Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Return Await GetModelListAsync(Of ContactAssociationModel)("ContactAssociation/GetContactAssociationModelListByContactID", $"ContactID={ContactID}").ConfigureAwait(False)
    End Function


#End Region
End Class
