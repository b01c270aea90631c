' Keeps a local SQLite subsidy table in step with a remote service and reads subsidy records from
' it, choosing between tblSubsidy and tblSubsidyMaster by the UseMasterDatabase flag.
' ValidateLocalTable must run before the sync and lookup methods, because they all expect the
' table and its columns to exist. The sync methods write incoming models or delete records inside
' one transaction per call. The lookup methods build a SELECT through LookupSQL and map each row
' with ReadLookup, hiding soft-deleted rows. The Get and Update methods hand paths and
' query-string arguments to inherited base-proxy calls and do not touch the local table.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Every method that reads or writes locally rebuilds the table name from UseMasterDatabase, so
''' changing that flag between calls sends later calls to the other table.
''' </summary>
Public Class SubsidyProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' The other constructors chain here through MyClass.New, so base initialisation always runs
    ''' before their property assignments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' By default this overload turns UseUnauthorisedAPIService on, while the UseMaster-only
    ''' overload below turns it off, so callers that omit the argument get different service modes
    ''' depending on the overload.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyClass.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyClass.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region


    ''' <summary>
    ''' The ReplyObject is True when the table already existed at the expected version and False
    ''' when it was dropped and rebuilt. A failed version or existence check is returned as is,
    ''' without touching the table.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean)
        reply.ReplyObject = True

        Dim tableName As String = "tblSubsidy"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Using conn As New DatabaseConnection
            ' Expected schema version. Raising it forces every local copy of the table to be
            ' dropped and recreated on the next call, which loses any rows not yet synced.
            Dim dbVersionNo As Integer = 1
            Dim tblVersionReply = LocalDatabase.GetLocalObjectVersionNo(tableName, conn.Connection)
            If Not tblVersionReply.Success Then
                ' A failed version lookup is converted into a Boolean reply with ReplyObject False
                ' before it is returned, so the caller still receives the error context.
                reply = tblVersionReply.AsServerObjectReplyContext(False)
                Return reply
            End If
            Dim tblExistsReply = LocalDatabase.TableExists(tableName, conn.Connection)
            If Not tblExistsReply.Success Then
                Return tblExistsReply
            End If
            ' A rebuild happens when either condition fails. For example, a stored version of 0
            ' with the table present drops the table and recreates it, and a missing table is
            ' simply created.
            If Not (tblVersionReply.ReplyObject = dbVersionNo AndAlso tblExistsReply.ReplyObject) Then
                If tblExistsReply.ReplyObject Then
                    ' The table has to be dropped before the create statements run, because they
                    ' would otherwise meet an existing table with the old layout.
                    Dim dropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", conn.Connection)
                    If Not dropReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = dropReply.ErrorContext
                        Return reply
                    End If
                End If

                ' The model supplies the create statements for the chosen table, possibly more
                ' than one. They run in order, and the first failure stops the loop and returns,
                ' leaving any statements already run in place.
                Dim createSQL As List(Of String) = SubsidyModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sql As String In createSQL
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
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

#Region "Lookup"
    ''' <summary>
    ''' Columns are read by name, so the reader must come from a query that returns every column
    ''' listed here, as LookupSQL's select * does. Subsidy and SchoolID are stored as text and
    ''' parsed back with Guid.Parse, which throws if the stored text is not a GUID.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSubsidyModel
        Dim model As New LKSubsidyModel()
        model.Subsidy = Guid.Parse(CStr(sdr("Subsidy")))
        model.SubsidyDsc = sdr("SubsidyDsc")
        model.SubsidyFullDsc = sdr("SubsidyFullDsc")
        model.SchoolID = Guid.Parse(CStr(sdr("SchoolID")))
        model.SubsidyType = sdr("SubsidyType")
        model.SubsidyValue = sdr("SubsidyValue")
        model.SubsidyCoversOutOfSchoolActivity = sdr("SubsidyCoversOutOfSchoolActivity")
        model.SubsidyCoversTuition = sdr("SubsidyCoversTuition")
        model.SubsidyCoversHire = sdr("SubsidyCoversHire")
        model.FromSchoolYear = sdr("FromSchoolYear")
        model.ToSchoolYear = sdr("ToSchoolYear")
        model.LimitToOne = sdr("LimitToOne")
        model.OfferApplicants = sdr("OfferApplicants")
        model.Archive = sdr("Archive")
        Return model
    End Function
    ''' <summary>
    ''' This returns only the SELECT part. SubsidyLookupAsync appends the where clause and the sort
    ''' order to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblSubsidy"
        If Me.UseMasterDatabase Then
            tableName &= "Master"
        End If
        Return "Select * from " & tableName & ""
    End Function

#End Region

#Region "Sync"

#Region "Update - One Record"
    ''' <summary>
    ''' This wraps the single model in a one-item list so that single and list updates share one
    ''' code path and one transaction.
    ''' </summary>
    Public Async Function UpdateSubsidyToSyncAsync(RecordInSync As Boolean, SubsidyModel As SubsidyModel) As Task(Of ServerReplyContext)
        Return Await UpdateSubsidyListToSyncAsync(RecordInSync, New List(Of SubsidyModel) From {SubsidyModel})
    End Function
#End Region

#Region "Update - List"
    ''' <summary>
    ''' This is an upsert for each model inside one transaction. The select, update and insert
    ''' commands are built once and reused, with their parameters cleared for each model. Any error
    ''' returns before Commit, and disposing the uncommitted transaction rolls back every row
    ''' written earlier in the same call. An empty list commits an empty transaction and returns the
    ''' reply unchanged.
    ''' </summary>
    Public Async Function UpdateSubsidyListToSyncAsync(RecordInSync As Boolean, SubsidyModels As List(Of SubsidyModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblSubsidy"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Using conn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction, which takes
            ' its lock only when the first statement runs.
            Using trans = conn.Connection.BeginTransaction(True)
                ' Keys are stored as GUID text, so this parameter and every other GUID parameter
                ' in the file are passed through ToString to match the stored form.
                Dim sqlSelect = New SqliteCommand("Select [Subsidy] from " & tableName & " where Subsidy = @Subsidy", conn.Connection, trans)
                sqlSelect.CommandType = Data.CommandType.Text
                ' The update does not set RecordDeleted, so a row that was soft-deleted keeps its
                ' flag even when it receives new values.
                Dim sqlUpdate = New SqliteCommand("Update " & tableName & " Set [Subsidy] = @Subsidy," &
                                                          "[SubsidyDsc] = @SubsidyDsc," &
                                                          "[SubsidyFullDsc] = @SubsidyFullDsc," &
                                                          "[SchoolID] = @SchoolID," &
                                                          "[SubsidyType] = @SubsidyType," &
                                                          "[SubsidyValue] = @SubsidyValue," &
                                                          "[SubsidyCoversOutOfSchoolActivity] = @SubsidyCoversOutOfSchoolActivity," &
                                                          "[SubsidyCoversTuition] = @SubsidyCoversTuition," &
                                                          "[SubsidyCoversHire] = @SubsidyCoversHire," &
                                                          "[FromSchoolYear] = @FromSchoolYear," &
                                                          "[ToSchoolYear] = @ToSchoolYear," &
                                                          "[LimitToOne] = @LimitToOne," &
                                                          "[OfferApplicants] = @OfferApplicants," &
                                                          "[Archive] = @Archive," &
                                                          "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                          "[LastSyncDateTime] = @LastSyncDateTime Where  [Subsidy]= @Subsidy", conn.Connection, trans)
                sqlUpdate.CommandType = Data.CommandType.Text
                ' New rows are always inserted with RecordDeleted set to 0, which the lookup
                ' queries need in order to return them.
                Dim sqlInsert As New SqliteCommand("Insert into " & tableName & "([Subsidy]," &
                                                "[SubsidyDsc]," &
                                                "[SubsidyFullDsc]," &
                                                "[SchoolID]," &
                                                "[SubsidyType]," &
                                                "[SubsidyValue]," &
                                                "[SubsidyCoversOutOfSchoolActivity]," &
                                                "[SubsidyCoversTuition]," &
                                                "[SubsidyCoversHire]," &
                                                "[FromSchoolYear]," &
                                                "[ToSchoolYear]," &
                                                "[LimitToOne]," &
                                                "[OfferApplicants]," &
                                                "[Archive]," &
                                                "[ModifiedDateTime]," &
                                                "[LastSyncDateTime]," &
                                                "[RecordDeleted]) values (@Subsidy,@SubsidyDsc,@SubsidyFullDsc,@SchoolID,@SubsidyType,@SubsidyValue,@SubsidyCoversOutOfSchoolActivity,@SubsidyCoversTuition,@SubsidyCoversHire,@FromSchoolYear,@ToSchoolYear,@LimitToOne,@OfferApplicants,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, trans)
                sqlInsert.CommandType = Data.CommandType.Text
                Try
                    For Each SubsidyModel As SubsidyModel In SubsidyModels
                        Dim rowExists As Boolean = False
                        ' The select command is reused for each model, so its previous @Subsidy
                        ' parameter must be cleared first. Otherwise adding the same name again
                        ' would fail.
                        sqlSelect.Parameters.Clear()
                        sqlSelect.Parameters.AddWithValue("@Subsidy", SubsidyModel.Subsidy.ToString())
                        Try
                            Using sdr = Await sqlSelect.ExecuteReaderAsync
                                ' Any returned row marks the key as present. The loop only drains
                                ' the reader, and the row values are not used.
                                While sdr.Read()
                                    rowExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ' The failing command and its parameters are attached to the error
                            ' context so the exact statement can be seen.
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                            Return reply
                        End Try
                        'Update
                        If rowExists Then
                            sqlUpdate.Parameters.Clear()
                            Try
                                sqlUpdate.Parameters.AddWithValue("@Subsidy", SubsidyModel.Subsidy.ToString())
                                sqlUpdate.Parameters.AddWithValue("@SubsidyDsc", SubsidyModel.SubsidyDsc)
                                sqlUpdate.Parameters.AddWithValue("@SubsidyFullDsc", SubsidyModel.SubsidyFullDsc)
                                sqlUpdate.Parameters.AddWithValue("@SchoolID", SubsidyModel.SchoolID.ToString())
                                sqlUpdate.Parameters.AddWithValue("@SubsidyType", SubsidyModel.SubsidyType)
                                sqlUpdate.Parameters.AddWithValue("@SubsidyValue", SubsidyModel.SubsidyValue)
                                sqlUpdate.Parameters.AddWithValue("@SubsidyCoversOutOfSchoolActivity", SubsidyModel.SubsidyCoversOutOfSchoolActivity)
                                sqlUpdate.Parameters.AddWithValue("@SubsidyCoversTuition", SubsidyModel.SubsidyCoversTuition)
                                sqlUpdate.Parameters.AddWithValue("@SubsidyCoversHire", SubsidyModel.SubsidyCoversHire)
                                sqlUpdate.Parameters.AddWithValue("@FromSchoolYear", SubsidyModel.FromSchoolYear)
                                sqlUpdate.Parameters.AddWithValue("@ToSchoolYear", SubsidyModel.ToSchoolYear)
                                sqlUpdate.Parameters.AddWithValue("@LimitToOne", SubsidyModel.LimitToOne)
                                sqlUpdate.Parameters.AddWithValue("@OfferApplicants", SubsidyModel.OfferApplicants)
                                sqlUpdate.Parameters.AddWithValue("@Archive", SubsidyModel.Archive)
                                ' A record that arrives in sync clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with the current local time. A local change
                                ' sets ModifiedDateTime to now and keeps the model's own
                                ' LastSyncDateTime.
                                If RecordInSync Then
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are written as text in local time with
                                    ' milliseconds, so half past two and five milliseconds in the
                                    ' afternoon is stored with the time part 14:30:00.005.
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SubsidyModel.LastSyncDateTime))
                                End If
                                Await sqlUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                                Return reply
                            End Try
                        Else
                            'Insert
                            Try
                                sqlInsert.Parameters.Clear()
                                sqlInsert.Parameters.AddWithValue("@Subsidy", SubsidyModel.Subsidy.ToString())
                                sqlInsert.Parameters.AddWithValue("@SubsidyDsc", SubsidyModel.SubsidyDsc)
                                sqlInsert.Parameters.AddWithValue("@SubsidyFullDsc", SubsidyModel.SubsidyFullDsc)
                                sqlInsert.Parameters.AddWithValue("@SchoolID", SubsidyModel.SchoolID.ToString())
                                sqlInsert.Parameters.AddWithValue("@SubsidyType", SubsidyModel.SubsidyType)
                                sqlInsert.Parameters.AddWithValue("@SubsidyValue", SubsidyModel.SubsidyValue)
                                sqlInsert.Parameters.AddWithValue("@SubsidyCoversOutOfSchoolActivity", SubsidyModel.SubsidyCoversOutOfSchoolActivity)
                                sqlInsert.Parameters.AddWithValue("@SubsidyCoversTuition", SubsidyModel.SubsidyCoversTuition)
                                sqlInsert.Parameters.AddWithValue("@SubsidyCoversHire", SubsidyModel.SubsidyCoversHire)
                                sqlInsert.Parameters.AddWithValue("@FromSchoolYear", SubsidyModel.FromSchoolYear)
                                sqlInsert.Parameters.AddWithValue("@ToSchoolYear", SubsidyModel.ToSchoolYear)
                                sqlInsert.Parameters.AddWithValue("@LimitToOne", SubsidyModel.LimitToOne)
                                sqlInsert.Parameters.AddWithValue("@OfferApplicants", SubsidyModel.OfferApplicants)
                                sqlInsert.Parameters.AddWithValue("@Archive", SubsidyModel.Archive)
                                ' This applies the same timestamp rule as the update branch, so a
                                ' record ends up with the same sync columns whether it was
                                ' inserted or updated.
                                If RecordInSync Then
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", SubsidyModel.LastSyncDateTime))
                                End If
                                Await sqlInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                                Return reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return reply
                End Try
                ' The commit is reached only if every model succeeded, because each error path
                ' returns earlier.
                trans.Commit()
            End Using
        End Using
        Return reply
    End Function
#End Region

#Region "Delete - One Record"
    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise it is only flagged with
    ''' RecordDeleted = 1, so it stays in the table while the lookup queries hide it.
    ''' </summary>
    Public Async Function DeleteSubsidyToSyncAsync(RecordInSync As Boolean, Subsidy As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblSubsidy"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Using conn As New DatabaseConnection
            Using trans = conn.Connection.BeginTransaction(True)
                ' The row is removed outright only when RecordInSync is True.
                If RecordInSync Then
                    Using sqlDelete = New SqliteCommand("Delete from " & tableName & " where [Subsidy] = @Subsidy", conn.Connection, trans)
                        sqlDelete.CommandType = Data.CommandType.Text
                        Try
                            sqlDelete.Parameters.AddWithValue("@Subsidy", Subsidy.ToString())
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                Else
                    ' The soft delete leaves the row in place and marks it, and the lookup queries
                    ' then filter it out.
                    Using sqlDelete = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Subsidy] = @Subsidy", conn.Connection, trans)
                        sqlDelete.CommandType = Data.CommandType.Text
                        Try
                            sqlDelete.Parameters.AddWithValue("@Subsidy", Subsidy.ToString())
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                End If
                ' This commit runs after either branch.
                trans.Commit()
            End Using
        End Using
        Return reply
    End Function
#End Region

#Region "Delete - List"
    ''' <summary>
    ''' This is the list form of DeleteSubsidyToSyncAsync. It issues one statement for all keys
    ''' instead of one statement per key.
    ''' </summary>
    Public Async Function DeleteSubsidyListToSyncAsync(RecordInSync As Boolean, syncSubsidyGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tableName As String = "tblSubsidy"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Dim SubsidySQL As String = ""
        ' This builds a quoted, comma-separated key list for the IN clause. For two GUIDs the
        ' result has the form 'first','second', with a comma added only between items.
        For Each Subsidy As Guid In syncSubsidyGuids
            If SubsidySQL <> "" Then SubsidySQL &= ","
            SubsidySQL &= "'" & Subsidy.ToString & "'"
        Next
        Using conn As New DatabaseConnection
            Using trans = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' There are no parameters here, because the keys are already embedded in the
                    ' statement text built above.
                    Using sqlDelete = New SqliteCommand("Delete from " & tableName & " where [Subsidy] In (" & SubsidySQL & ")", conn.Connection, trans)
                        sqlDelete.CommandType = Data.CommandType.Text
                        Try
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                Else
                    ' The soft-delete variant marks every listed key with RecordDeleted = 1 in a
                    ' single statement.
                    Using sqlDelete = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [Subsidy] In (" & SubsidySQL & ")", conn.Connection, trans)
                        sqlDelete.CommandType = Data.CommandType.Text
                        Try
                            Await sqlDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return reply
    End Function
#End Region
#End Region

#Region "Lookup"
    ''' <summary>
    ''' The optional predicate is raw SQL that is placed inside parentheses before the RecordDeleted
    ''' filter. For example, a or b becomes where (a or b) and tblSubsidy.RecordDeleted = 0, so an
    ''' OR inside the predicate cannot bring deleted rows back. Column references in the predicate
    ''' should carry the table name, as the item and school wrappers below do.
    ''' </summary>
    Public Async Function SubsidyLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSubsidyModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKSubsidyModel)
        Dim list As New List(Of LKSubsidyModel)

        Dim tableName As String = "tblSubsidy"
        If Me.UseMasterDatabase Then tableName &= "Master"
        Dim sql As String = ""
        ' An inherited sort order takes precedence. If it is empty, the rows are ordered by
        ' description.
        Dim sort As String = Me.GetLookupListSortOrder
        If sort = "" Then sort = "order by " & tableName & ".SubsidyDsc"
        sql = Me.LookupSQL
        If Predicate = "" Then
            ' With no predicate, the statement becomes Select * from tblSubsidy where
            ' tblSubsidy.RecordDeleted = 0 followed by the sort clause.
            sql &= " where " & tableName & ".RecordDeleted = 0 " & sort
        Else
            sql &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sort
        End If

        Using conn As New DatabaseConnection
            Using cmd As New SqliteCommand(sql, conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' The reader is disposed by the Using block below before the list is handed
                    ' back, so all rows are read into memory first.
                    Dim sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    Using sdr
                        Do While sdr.Read
                            list.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    reply.ModelList = list
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' This reuses the list lookup with a key predicate. Model is Nothing when the key is absent or
    ''' the row is soft-deleted, and a failed list lookup passes its error context through.
    ''' </summary>
    Public Async Function SubsidyLookupItemAsync(Subsidy As Guid) As Task(Of ServerLKModelReplyContext(Of LKSubsidyModel))
        Dim reply As New ServerLKModelReplyContext(Of LKSubsidyModel)
        Dim tableName As String = If(UseMasterDatabase, "tblSubsidyMaster", "tblSubsidy")

        ' The GUID is formatted in its default hyphenated form, which matches the text written by
        ' the sync methods.
        Dim listReply = Await SubsidyLookupAsync(String.Format(tableName & ".Subsidy = '{0}'", Subsidy))
        If listReply.Success Then
            reply.Model = listReply.ModelList.FirstOrDefault
        Else
            reply.SetError(listReply.ErrorContext, "")
        End If

        Return reply
    End Function
    ''' <summary>
    ''' This returns every row for the school except soft-deleted ones, in the lookup sort order. It
    ''' queries the local table, not the remote service.
    ''' </summary>
    Public Async Function SubsidyLookupBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSubsidyModel))
        Dim tableName As String = If(UseMasterDatabase, "tblSubsidyMaster", "tblSubsidy")

        Return Await SubsidyLookupAsync(String.Format("{0}.SchoolID = '{1}'", tableName, SchoolID))
    End Function
#End Region

#Region "Get - Update"
    ''' <summary>
    ''' This builds a query string such as IncludeArchive=False&amp;Offset=0&amp;Take=10000 and
    ''' passes it to the inherited list fetch. Offset and Take page through the results, with 10000
    ''' rows per page by default.
    ''' </summary>
    Public Async Function GetSubsidyModelListAsync(Optional IncludeArchive As Boolean = False,
                                                  Optional Offset As Integer = 0,
                                                  Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SubsidyModel))
        Dim args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context. The same is done for each remote call below.
        Return Await Me.GetModelListAsync(Of SubsidyModel)("Subsidy/GetSubsidyModelList", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The single-model fetch uses the bare Subsidy path and sends the key as its only argument.
    ''' </summary>
    Public Async Function GetSubsidyModelAsync(Subsidy As Guid) As Task(Of ServerModelReplyContext(Of SubsidyModel))
        Dim args As String = $"Subsidy={Subsidy}"
        Return Await Me.GetModelAsync(Of SubsidyModel)("Subsidy", args).ConfigureAwait(False)
    End Function

    'Subsidy Extensions
    Public Async Function GetSubsidyModelListBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of SubsidyModel))
        Dim args As String = $"SchoolID={SchoolID}"
        Return Await Me.GetModelListAsync(Of SubsidyModel)("Subsidy/GetSubsidyModelListBySchoolID", args).ConfigureAwait(False)
    End Function
    Public Async Function UpdateSubsidyModelAsync(SubsidyModel As SubsidyModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync("Subsidy", SubsidyModel).ConfigureAwait(False)
        ' AcceptAllChanges is called only after a successful reply, so a failed update leaves the
        ' model as it was.
        If reply.Success Then SubsidyModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. An empty input list returns a new
    ''' reply without calling the service, but a non-empty list with no changed models still makes
    ''' the call with an empty list.
    ''' </summary>
    Public Async Function UpdateSubsidyModelListAsync(SubsidyModels As List(Of SubsidyModel)) As Task(Of ServerReplyContext)
        If SubsidyModels.Count > 0 Then
            Dim updateList As List(Of SubsidyModel) = SubsidyModels.Where(Function(m As SubsidyModel) (m.IsAddedOrModified Or m.IsDeleted())).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync("Subsidy", updateList).ConfigureAwait(False)
            If reply.Success Then
                ' Only the models that were sent are marked as accepted. Unchanged models in the
                ' input are left alone.
                For Each model In updateList
                    model.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region

#Region "Get - ToSync"
    ''' <summary>
    ''' This fetches remote records changed since LastSyncDateTime, one page of Take rows after
    ''' Offset at a time, scoped by customer, owner and split mode. The results are suited to
    ''' feeding UpdateSubsidyListToSyncAsync.
    ''' </summary>
    Public Async Function GetSubsidyToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SubsidyModel))
        Return Await Me.GetToSyncAsync(Of SubsidyModel)("Subsidy", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

End Class
