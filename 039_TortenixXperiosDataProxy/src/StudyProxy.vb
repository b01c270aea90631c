' Keeps a local SQLite copy of study records for syncing with a remote service, and passes study
' model requests to that service through base-class helpers. Every local method picks
' tblStudyMaster or tblStudy from UseMasterDatabase, which the constructors set.
' ValidateLocalTable creates or rebuilds the table that the other local methods use. The sync
' methods upsert or remove rows inside one transaction, and RecordInSync decides how the
' timestamps and deletes are written. The lookup methods build SQL from LookupSQL plus a
' predicate, hide rows with RecordDeleted set, and map each row through ReadLookup.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.sqlite
Imports System.Text.Json.Serialization
Imports System.Text.Json
Imports System.Reflection
Imports Tortenix.Xperios.DataProxy.ProxyHelper

''' <summary>
''' An instance's choices are fixed by the base-class flags set in its constructor, and every local
''' query reads UseMasterDatabase again instead of caching the table name.
''' </summary>
Public Class StudyProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every base-class flag and the API key at the base defaults.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the API key used by the remote calls. Here UseUnauthorisedAPIService defaults to True,
    ''' unlike the overload below where it defaults to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()

        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so remote calls made by this instance depend on the base-class default for
    ''' the key.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()

        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub


    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version and nothing
    ''' changed. False means it was just created or rebuilt and holds no rows. Helper failures come
    ''' back with Success False and the helper's error context.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim localReply As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}

        ' The suffix rule is repeated in each method so the master and normal tables never mix
        ' within one instance.
        Dim TableName As String = "tblStudy"
        If Me.UseMasterDatabase Then TableName &= "Master"
        Using dbContext As New DatabaseConnection()
            ' The expected schema version. Raising it makes the next call drop and recreate the
            ' table, because the stored version then differs.
            Dim Version = 1
            Dim localVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, dbContext.Connection)
            ' A failed version read is turned into a Boolean reply with False, so callers see one
            ' reply type on every path.
            If Not localVersion.Success Then Return localVersion.AsServerObjectReplyContext(False)

            Dim TableExists = LocalDatabase.TableExists(TableName, dbContext.Connection)
            ' The existence check already has the reply type this method returns, so its failure
            ' is passed back unchanged.
            If Not TableExists.Success Then Return TableExists

            ' Rebuilds when either test fails. Stored version 0 with the table present means drop
            ' and then create. Stored version 1 with the table missing means create only. Stored
            ' version 1 with the table present skips the block.
            If (localVersion.ReplyObject <> Version OrElse TableExists.ReplyObject = False) Then
                If TableExists.ReplyObject Then
                    ' The drop has to come before the create statements, which expect the name to
                    ' be free. Dropping discards every local row, including changes not yet sent.
                    Dim r = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbContext.Connection)
                    If Not r.Success Then
                        localReply.Success = False
                        localReply.ErrorContext = r.ErrorContext
                        Return localReply
                    End If
                End If
                ' The create script can hold several statements, run in order. The first failure
                ' stops the loop, and statements already run stay in effect because no transaction
                ' wraps them.
                Dim cmds = StudyModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each cmd As String In cmds
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(cmd, dbContext.Connection)
                    If Not createReply.Success Then
                        localReply.Success = False
                        localReply.ErrorContext = createReply.ErrorContext
                        Return localReply
                    End If
                Next
                ' Tells the caller the table is new and empty, so a full reload is needed.
                localReply.ReplyObject = False
            End If
        End Using

        Return localReply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. GUID columns are stored as text and must
    ''' parse, otherwise Guid.Parse throws. StudyLookupAsync turns that into an error reply. The
    ''' other columns are assigned by late-bound conversion to the model's property types.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKStudyModel
        Return New LKStudyModel() With {
            .Study = Guid.Parse(CStr(sdr.Item("Study"))),
            .StudyDsc = sdr.Item("StudyDsc"),
            .StudyCode = sdr.Item("StudyCode"),
            .ServiceType = Guid.Parse(CStr(sdr.Item("ServiceType"))),
            .StartDate = sdr.Item("StartDate"),
            .EndDate = sdr.Item("EndDate"),
            .AcademicYear = Guid.Parse(CStr(sdr.Item("AcademicYear"))),
            .Instructions = sdr.Item("Instructions"),
            .StudyStatus = sdr.Item("StudyStatus"),
            .VATCode = Guid.Parse(CStr(sdr.Item("VATCode"))),
            .PaymentDueBy = sdr.Item("PaymentDueBy"),
            .OfferInstallments = sdr.Item("OfferInstallments"),
            .Tags = sdr.Item("Tags"),
            .Archive = sdr.Item("Archive")
        }
    End Function

    ''' <summary>
    ''' Returns the bare select with no where or order clause. StudyLookupAsync appends both, so any
    ''' predicate must qualify columns with this same table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblStudy"
        If Me.UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

#Region "Xperios Sync Functionality"

    ''' <summary>
    ''' Delegates paging and filtering to the base class under the entity name "Study".
    ''' ConfigureAwait(False) keeps the continuation off the caller's context.
    ''' </summary>
    Public Async Function GetStudyToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of StudyModel))
        Return Await GetToSyncAsync(Of StudyModel)("Study", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so it goes through the same select-then-upsert
    ''' logic and transaction as a batch.
    ''' </summary>
    Public Async Function UpdateStudyToSyncAsync(RecordInSync As Boolean, StudyModel As StudyModel) As Task(Of ServerReplyContext)
        Return Await UpdateStudyListToSyncAsync(RecordInSync, New List(Of StudyModel) From {StudyModel})
    End Function

    ''' <summary>
    ''' For each model, checks by Study key whether a local row exists, then updates it or inserts a
    ''' new one. Every write shares one deferred transaction, and Commit runs only after the whole
    ''' list succeeds. Any early return disposes the transaction uncommitted, which rolls back the
    ''' batch, so a failure part way through leaves none of the list written.
    ''' </summary>
    Public Async Function UpdateStudyListToSyncAsync(RecordInSync As Boolean, StudyModels As List(Of StudyModel)) As Task(Of ServerReplyContext)
        Dim localReply = New ServerReplyContext()
        ' True means the select found a row for the current key, which chooses update over insert.
        Dim hasModifiedVersion As Boolean = False

        Dim TableName As String = "tblStudy"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Dim selectCommand As SqliteCommand
        Dim insertCommand As SqliteCommand
        Dim updateCommand As SqliteCommand
        Using cn As New DatabaseConnection()
            ' Opens the transaction before any command is built, because all three commands must
            ' be enlisted in it to run on this connection.
            Using sqlTrans = cn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Their parameters
                ' are cleared and added again on each pass.
                selectCommand = New SqliteCommand("Select [Study] from " & TableName & " " & "where Study = @Study", cn.Connection, sqlTrans) With {.CommandType = CommandType.Text}
                updateCommand = New SqliteCommand("Update " & TableName & " Set [Study] = @Study," & "[StudyDsc] = @StudyDsc," & "[StudyCode] = @StudyCode," & "[ServiceType] = @ServiceType," & "[StartDate] = @StartDate," & "[EndDate] = @EndDate," & "[AcademicYear] = @AcademicYear," & "[Instructions] = @Instructions," & "[StudyStatus] = @StudyStatus," & "[VATCode] = @VATCode," & "[PaymentDueBy] = @PaymentDueBy," & "[OfferInstallments] = @OfferInstallments," & "[Tags] = @Tags," & "[Archive] = @Archive," & "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" & " Where " & " [Study]= @Study", cn.Connection, sqlTrans) With {.CommandType = CommandType.Text}
                insertCommand = New SqliteCommand("Insert into " & TableName & "(" & "[Study]," & "[StudyDsc]," & "[StudyCode]," & "[ServiceType]," & "[StartDate]," & "[EndDate]," & "[AcademicYear]," & "[Instructions]," & "[StudyStatus]," & "[VATCode]," & "[PaymentDueBy]," & "[OfferInstallments]," & "[Tags]," & "[Archive]," & "[ModifiedDateTime]," & "[LastSyncDateTime]," & "[RecordDeleted])" & " values (" & "@Study," & "@StudyDsc," & "@StudyCode," & "@ServiceType," & "@StartDate," & "@EndDate," & "@AcademicYear," & "@Instructions," & "@StudyStatus," & "@VATCode," & "@PaymentDueBy," & "@OfferInstallments," & "@Tags," & "@Archive," & "@ModifiedDateTime," & "@LastSyncDateTime," & "0)", cn.Connection, sqlTrans) With {.CommandType = CommandType.Text}
                Try
                    For Each StudyModel As StudyModel In StudyModels
                        ' Reset for each model, so one model's existing row does not carry over to
                        ' the next.
                        hasModifiedVersion = False
                        selectCommand.Parameters.Clear()
                        selectCommand.Parameters.AddWithValue("@Study", StudyModel.Study.ToString())
                        Try
                            ' Reading any row proves the key exists. Keys are compared as GUID
                            ' text, so the stored format must match Guid.ToString.
                            Using sdr = Await selectCommand.ExecuteReaderAsync
                                While sdr.Read()
                                    hasModifiedVersion = True
                                End While
                            End Using
                        Catch ex As Exception
                            localReply.Success = False
                            ' Records the failing method and the SQL with its parameters, then
                            ' returns before Commit, which rolls back earlier writes in the batch.
                            localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(selectCommand)
                            Return localReply
                        End Try

                        ' The update also sets [Study] to the same key it matches on, so the key
                        ' itself is unchanged.
                        If hasModifiedVersion = True Then
                            updateCommand.Parameters.Clear()
                            Try
                                updateCommand.Parameters.AddWithValue("@Study", StudyModel.Study.ToString())
                                updateCommand.Parameters.AddWithValue("@StudyDsc", StudyModel.StudyDsc)
                                updateCommand.Parameters.AddWithValue("@StudyCode", StudyModel.StudyCode)
                                updateCommand.Parameters.AddWithValue("@ServiceType", StudyModel.ServiceType.ToString())
                                ' Dates are stored as local-time text with milliseconds.
                                ' ToLocalTime converts a UTC value, treats an unspecified kind as
                                ' UTC, and leaves a local one as it is. The same format is used
                                ' for insert so both paths produce equal text.
                                updateCommand.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.StartDate.ToLocalTime()))
                                updateCommand.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.EndDate.ToLocalTime()))
                                updateCommand.Parameters.AddWithValue("@AcademicYear", StudyModel.AcademicYear.ToString())
                                updateCommand.Parameters.AddWithValue("@Instructions", StudyModel.Instructions)
                                updateCommand.Parameters.AddWithValue("@StudyStatus", StudyModel.StudyStatus)
                                updateCommand.Parameters.AddWithValue("@VATCode", StudyModel.VATCode.ToString())
                                updateCommand.Parameters.AddWithValue("@PaymentDueBy", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.PaymentDueBy.ToLocalTime()))
                                updateCommand.Parameters.AddWithValue("@OfferInstallments", StudyModel.OfferInstallments)
                                updateCommand.Parameters.AddWithValue("@Tags", StudyModel.Tags)
                                updateCommand.Parameters.AddWithValue("@Archive", StudyModel.Archive)
                                ' In sync, ModifiedDateTime is cleared and LastSyncDateTime is
                                ' stamped with now, so the row matches the server. Otherwise
                                ' ModifiedDateTime is stamped with now to mark a local change
                                ' still to send, and the model's own LastSyncDateTime is kept,
                                ' formatted as given without local conversion.
                                If RecordInSync Then
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                Else
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.LastSyncDateTime))
                                End If
                                ' Once this update finishes, the loop moves to the next model.
                                Await updateCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                localReply.Success = False
                                localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                                localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)
                                Return localReply
                            End Try
                        Else
                            Try
                                ' Clearing here, inside the Try, means a failure while building
                                ' parameters is reported with the insert command's text.
                                insertCommand.Parameters.Clear()
                                insertCommand.Parameters.AddWithValue("@Study", StudyModel.Study.ToString())
                                insertCommand.Parameters.AddWithValue("@StudyDsc", StudyModel.StudyDsc)
                                insertCommand.Parameters.AddWithValue("@StudyCode", StudyModel.StudyCode)
                                insertCommand.Parameters.AddWithValue("@ServiceType", StudyModel.ServiceType.ToString())
                                insertCommand.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.StartDate.ToLocalTime()))
                                insertCommand.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.EndDate.ToLocalTime()))
                                insertCommand.Parameters.AddWithValue("@AcademicYear", StudyModel.AcademicYear.ToString())
                                insertCommand.Parameters.AddWithValue("@Instructions", StudyModel.Instructions)
                                insertCommand.Parameters.AddWithValue("@StudyStatus", StudyModel.StudyStatus)
                                insertCommand.Parameters.AddWithValue("@VATCode", StudyModel.VATCode.ToString())
                                insertCommand.Parameters.AddWithValue("@PaymentDueBy", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.PaymentDueBy.ToLocalTime()))
                                insertCommand.Parameters.AddWithValue("@OfferInstallments", StudyModel.OfferInstallments)
                                insertCommand.Parameters.AddWithValue("@Tags", StudyModel.Tags)
                                insertCommand.Parameters.AddWithValue("@Archive", StudyModel.Archive)
                                ' Follows the same timestamp rule as the update branch, so a row
                                ' looks the same whichever path wrote it.
                                If RecordInSync Then
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                Else
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", StudyModel.LastSyncDateTime))
                                End If
                                Await insertCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                localReply.Success = False
                                localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                                localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCommand)
                                Return localReply
                            End Try
                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers and returns before Commit.
                    ' The connection string is reported instead of command text.
                    localReply.Success = False
                    localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    localReply.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                    Return localReply
                End Try


                ' Reached only when every model in the list was written without error.
                sqlTrans.Commit()
            End Using
        End Using
        ' On success the reply is returned as it was created.
        Return localReply
    End Function


    ''' <summary>
    ''' In sync, the row is removed for good. Otherwise RecordDeleted is set to 1, which hides the
    ''' row from lookups and keeps it locally. Either way Commit runs, even after a caught command
    ''' error, and that failure is reported only through the reply.
    ''' </summary>
    Public Async Function DeleteStudyToSyncAsync(RecordInSync As Boolean, Study As Guid) As Task(Of ServerReplyContext)
        Dim localReply = New ServerReplyContext()

        Dim TableName As String = "tblStudy"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Using cn As New DatabaseConnection()
            Using sqlTrans = cn.Connection.BeginTransaction(True)
                ' In sync, the physical delete removes the row entirely, so later local queries
                ' cannot find it.
                If RecordInSync Then
                    Using deleteCommand As New SqliteCommand("Delete from " & TableName & " where [Study] = @Study", cn.Connection, sqlTrans)
                        deleteCommand.CommandType = CommandType.Text
                        Try
                            deleteCommand.Parameters.AddWithValue("@Study", Study.ToString())
                            Await deleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            localReply.Success = False
                            localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)
                        End Try
                    End Using
                Else
                    ' The soft delete leaves every other column as it was, and no ModifiedDateTime
                    ' is stamped here.
                    Using updateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Study] = @Study", cn.Connection, sqlTrans)
                        updateCommand.CommandType = CommandType.Text
                        Try
                            updateCommand.Parameters.AddWithValue("@Study", Study.ToString())
                            Await updateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            localReply.Success = False
                            localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)
                        End Try
                    End Using
                End If

                ' Commits whatever the single statement did. When it failed, nothing was changed,
                ' and the reply already carries the error.
                sqlTrans.Commit()
            End Using
        End Using

        Return localReply
    End Function

    ''' <summary>
    ''' Does the same as DeleteStudyToSyncAsync for many keys in one statement. The IN list is built
    ''' from quoted GUID text: two keys become 'g1','g2'. An empty list produces "In ()", which
    ''' SQLite accepts and which matches no rows.
    ''' </summary>
    Public Async Function DeleteStudyListToSyncAsync(RecordInSync As Boolean, syncStudyGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim localReply = New ServerReplyContext()

        Dim TableName As String = "tblStudy"
        If Me.UseMasterDatabase Then TableName &= "Master"
        ' Holds the comma-separated list. A comma goes before every key except the first, so there
        ' is no leading or trailing separator.
        Dim str As String = ""
        For Each g As Guid In syncStudyGuids
            If str <> "" Then
                str += ","
            End If
            ' Guid.ToString gives the same hyphenated text the sync writes store, so the text
            ' comparison in the IN list matches stored keys.
            str += "'" & g.ToString & "'"
        Next

        Using cn As New DatabaseConnection()
            Using sqlTrans = cn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The keys are embedded in the SQL text instead of bound, so the command has
                    ' no parameters to add.
                    Using deleteCommand As New SqliteCommand("Delete from " & TableName & " where [Study] In (" & str & ")", cn.Connection, sqlTrans)
                        deleteCommand.CommandType = CommandType.Text
                        Try
                            Await deleteCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            localReply.Success = False
                            localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(deleteCommand)
                        End Try
                    End Using
                Else
                    ' This is the soft-delete form for many keys, setting RecordDeleted to 1 on
                    ' each matching row in one statement.
                    Using updateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Study] In (" & str & ")", cn.Connection, sqlTrans)
                        updateCommand.CommandType = CommandType.Text
                        Try
                            Await updateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            localReply.Success = False
                            localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)
                        End Try
                    End Using
                End If

                ' Commits on both paths, as in the single-key delete. Errors are reported through
                ' the reply only.
                sqlTrans.Commit()
            End Using
        End Using

        Return localReply
    End Function

#End Region

#Region "SPARK API Lookups"


    ''' <summary>
    ''' Returns non-deleted local rows as lookup models. Predicate is raw SQL placed in parentheses
    ''' before the RecordDeleted filter. For example, "tblStudy.AcademicYear = 'k'" gives "Select *
    ''' from tblStudy where (tblStudy.AcademicYear = 'k') and tblStudy.RecordDeleted = 0 order by
    ''' tblStudy.StudyDsc" when no sort order is configured.
    ''' </summary>
    Public Async Function StudyLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKStudyModel))
        Dim localReply = New ServerLKModelListReplyContext(Of LKStudyModel)()
        Dim data As New List(Of LKStudyModel)

        Dim TableName As String = "tblStudy"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Dim SQL As String = ""

        ' A configured sort order from the base class wins. An empty one falls back to ordering by
        ' description.
        Dim sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by " & TableName & ".StudyDsc"

        SQL = LookupSQL()
        ' An empty predicate drops the parentheses, so only the RecordDeleted filter applies.
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & sortOrder
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
        End If


        Using cn As New DatabaseConnection()
            Using cmd As New SqliteCommand(SQL, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Reads every row before the reader closes. A mapping error on any row skips
                    ' the assignment below, so the list is not returned.
                    Using sdr = Await cmd.ExecuteReaderAsync

                        While sdr.Read()
                            data.Add(ReadLookup(sdr))
                        End While

                    End Using
                    ' ModelList is set only after all rows mapped, so a failed call never returns
                    ' a partial list.
                    localReply.ModelList = data
                Catch ex As Exception
                    ' On failure the reply carries the generated SQL, which includes the caller's
                    ' predicate.
                    localReply.Success = False
                    localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End Using

        Return localReply
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate. Model is Nothing when the key is missing or the
    ''' row is soft-deleted, and the reply still succeeds.
    ''' </summary>
    Public Async Function StudyLookupItemAsync(Study As Guid) As Task(Of ServerLKModelReplyContext(Of LKStudyModel))
        Dim localReply As New ServerLKModelReplyContext(Of LKStudyModel)
        ' The predicate must name the same table that LookupSQL selects from, so it is chosen with
        ' the same flag.
        Dim TableName = If(Me.UseMasterDatabase, "tblStudyMaster", "tblStudy")
        Dim lr = Await StudyLookupAsync(String.Format(TableName & ".Study = '{0}'", Study))
        If lr.Success Then
            ' A key matches at most one row when keys are unique, so FirstOrDefault takes that row
            ' or gives Nothing.
            localReply.Model = lr.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-item reply, so callers check only
            ' this reply.
            localReply.SetError(lr.ErrorContext, "")
        End If
        Return localReply
    End Function

    ''' <summary>
    ''' Filters the list lookup by academic year, which goes through the same ordering and
    ''' RecordDeleted rules.
    ''' </summary>
    Public Async Function StudyLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyModel))
        Dim TableName = If(Me.UseMasterDatabase, "tblStudyMaster", "tblStudy")
        ' The GUID is written into the SQL as quoted default-format text, matching how keys are
        ' stored.
        Return Await StudyLookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))
    End Function
    ''' <summary>
    ''' Filters by service type in the same way as the academic year lookup.
    ''' </summary>
    Public Async Function StudyLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyModel))
        Dim TableName = If(Me.UseMasterDatabase, "tblStudyMaster", "tblStudy")
        Return Await StudyLookupAsync(String.Format("{0}.ServiceType = '{1}'", TableName, ServiceType))
    End Function
    ''' <summary>
    ''' Filters by VAT code in the same way as the academic year lookup.
    ''' </summary>
    Public Async Function StudyLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKStudyModel))
        Dim TableName = If(Me.UseMasterDatabase, "tblStudyMaster", "tblStudy")
        Return Await StudyLookupAsync(String.Format("{0}.VATCode = '{1}'", TableName, VATCode))
    End Function

    ''' <summary>
    ''' Works out the next numeric study code from the local table. The number is returned in
    ''' ResultInformation, and nothing is reserved or written.
    ''' </summary>
    Public Async Function StudyNextCodeAsync() As Task(Of ServerReplyContext)
        Dim localReply As New ServerReplyContext
        Dim TableName = If(Me.UseMasterDatabase, "tblStudyMaster", "tblStudy")

        Using cn As New DatabaseConnection

            ' Takes the digits before the first hyphen of each StudyCode that contains one, casts
            ' them to a number and adds 1 to the largest. With no such codes, ifnull gives
            ' 1000000, so the first code is 1000001. With codes "1000042-A" and "1000007-B" the
            ' result is 1000043. The query reads tblStudy, or tblStudyMaster when UseMasterDatabase is set.
            Using cmd As New SqliteCommand("select ifnull(max(Cast(substr(StudyCode,1,instr(StudyCode,'-')-1) as decimal)),1000000)+1 from " & TableName & " where StudyCode like '%-%'", cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' ExecuteScalarAsync returns an Object, which is converted to Integer by late
                    ' binding. The largest numeric prefix plus one must fit in Integer, otherwise
                    ' the conversion throws and the catch below reports it.
                    Dim newStudyCode As Integer = Await cmd.ExecuteScalarAsync
                    ' Only the numeric part is returned. Adding any hyphenated suffix is left to
                    ' the caller.
                    localReply.ResultInformation = newStudyCode
                    Return localReply
                Catch ex As Exception
                    ' Reports the query text, so the table that was read shows in the error.
                    localReply.Success = False
                    localReply.ErrorContext = GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    localReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return localReply
                End Try

            End Using
        End Using


    End Function

#End Region

#Region "Study API Proxy Functions"


    ''' <summary>
    ''' Sends the paging and archive options as query parameters. The Boolean becomes "True" or
    ''' "False" through interpolation. The defaults ask for the first 10000 records without archived
    ''' ones.
    ''' </summary>
    Public Async Function GetStudyModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of StudyModel))
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' Only the path and parameters are built here, and the HTTP call is left to the base-class
        ' helper.
        Return Await GetModelListAsync(Of StudyModel)("Study/GetStudyModelList", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one study by key. The dependants mask is passed through unchanged, and its meaning
    ''' is decided by the receiving service.
    ''' </summary>
    Public Async Function GetStudyModelAsync(Study As Guid, StudyDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of StudyModel))
        ' GUIDs are interpolated in their default hyphenated text form.
        Dim parameters As String = $"Study={Study}&StudyDependantsMask={StudyDependantsMask}"
        Return Await GetModelAsync(Of StudyModel)("Study", parameters).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends the same mask as the single fetch and filters the remote list by academic year.
    ''' </summary>
    Public Async Function GetStudyModelListByAcademicYearAsync(AcademicYear As Guid, StudyDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of StudyModel))
        Dim parameters As String = $"AcademicYear={AcademicYear}&StudyDependantsMask={StudyDependantsMask}"
        Return Await GetModelListAsync(Of StudyModel)("Study/GetStudyModelListByAcademicYear", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Filters the remote list by service type, with the same mask handling.
    ''' </summary>
    Public Async Function GetStudyModelListByServiceTypeAsync(ServiceType As Guid, StudyDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of StudyModel))
        Dim parameters As String = $"ServiceType={ServiceType}&StudyDependantsMask={StudyDependantsMask}"
        Return Await GetModelListAsync(Of StudyModel)("Study/GetStudyModelListByServiceType", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Filters the remote list by VAT code, with the same mask handling.
    ''' </summary>
    Public Async Function GetStudyModelListByVATCodeAsync(VATCode As Guid, StudyDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of StudyModel))
        Dim parameters As String = $"VATCode={VATCode}&StudyDependantsMask={StudyDependantsMask}"
        Return Await GetModelListAsync(Of StudyModel)("Study/GetStudyModelListByVATCode", parameters).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends the model to the remote service. AcceptAllChanges runs only on success, so a failed
    ''' save keeps the model's change state for another attempt.
    ''' </summary>
    Public Async Function UpdateStudyModelAsync(StudyModel As StudyModel) As Task(Of ServerReplyContext)
        Dim localReply As ServerReplyContext = Await UpdateModelAsync(Of StudyModel)("Study", StudyModel).ConfigureAwait(False)
        If localReply.Success Then StudyModel.AcceptAllChanges()
        Return localReply
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted. An empty input list returns a fresh
    ''' reply without a remote call. When nothing in a non-empty list has changed, an empty list is
    ''' still sent.
    ''' </summary>
    Public Async Function UpdateStudyModelListAsync(StudyModels As List(Of StudyModel)) As Task(Of ServerReplyContext)
        Dim modifiedStudyModels As List(Of StudyModel)
        If StudyModels.Count > 0 Then
            modifiedStudyModels = StudyModels.Where(
            Function(m)
                ' Or, not OrElse, so both checks run on each model. The result is the same either
                ' way.
                Return (m.IsAddedOrModified() Or m.IsDeleted)
            End Function).ToList
            Dim localReply As ServerReplyContext = Await UpdateModelListAsync(Of StudyModel)("Study", modifiedStudyModels).ConfigureAwait(False)
            If localReply.Success Then
                ' Clears change tracking only on the models that were sent, and only after the
                ' service accepted the whole list.
                For Each model In modifiedStudyModels
                    model.AcceptAllChanges()
                Next
            End If
            Return localReply
        Else
            Return New ServerReplyContext()
        End If
    End Function


#End Region

End Class
