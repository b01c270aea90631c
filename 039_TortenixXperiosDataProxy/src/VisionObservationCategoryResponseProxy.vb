' Keeps one local SQLite table of observation category responses in step with a remote service,
' and also reads and writes the same records through that service. The table is either the plain
' table or its "Master" variant, chosen by UseMasterDatabase, which the constructors set together
' with the API flags. ValidateLocalTable must succeed before the local methods can rely on the
' table being present at the expected schema version. The sync methods write rows inside a
' transaction and record sync state in ModifiedDateTime, LastSyncDateTime and RecordDeleted. Every
' local lookup builds a predicate and runs it through
' VisionObservationCategoryResponseLookupAsync, which maps rows with ReadLookup, while the live
' API methods pass query strings to helpers inherited from the base proxy.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionObservationCategoryResponseProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
    ''' constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, while the overload without a
    ''' key defaults it to False, so leaving the argument out gives different behaviour depending on
    ''' which overload is called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets only the two flags, so APIKey keeps whatever value the base constructor gives it.
    ''' </summary>
    Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)

        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region


    ''' <summary>
    ''' ReplyObject is True when the table already existed at the expected version and False when
    ''' the table was just created or rebuilt, so an empty table has to be refilled. Success is
    ''' False when any step fails. For example, if the stored version is 0 and the table exists, the
    ''' table is dropped, the create SQL runs, and the reply is Success with ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReplyObject As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' This is the schema version the create SQL matches. Raising it makes every existing local
        ' table get dropped and rebuilt the next time this runs, which throws away its rows.
        Dim iThisVersionNo As Integer = 1
        Dim TableName As String = "tblVisionObservationCategoryResponse"
        ' The "Master" suffix must match the table that GetCreateSQLite builds for the same
        ' UseMasterDatabase value, because every other method here derives the name the same way.
        If Me.UseMasterDatabase = True Then TableName &= "Master"
        Using cdbc As New DatabaseConnection
            Dim cVersionNo = GetLocalObjectVersionNo(TableName, cdbc.Connection)
            If cVersionNo.Success = False Then
                ' Turns the failed version reply into a Boolean reply with ReplyObject False and
                ' returns before the table is touched.
                ReplyObject = cVersionNo.AsServerObjectReplyContext(False)
                Return ReplyObject
            End If

            Dim cTableExists = TableExists(TableName, cdbc.Connection)
            ' A failed existence check is returned unchanged as the method's reply.
            If cTableExists.Success = False Then Return cTableExists

            ' A rebuild happens when the version differs or when the table is missing. With
            ' version 1 and an existing table, nothing runs and the initial ReplyObject of True is
            ' returned.
            If cVersionNo.ReplyObject <> iThisVersionNo OrElse cTableExists.ReplyObject = False Then
                If cTableExists.ReplyObject = True Then
                    ' The table is dropped before the create statements run so they do not meet an
                    ' existing table of the same name. All local rows are lost at this point.
                    Dim cDropTable = ExecuteLocalSQL("Drop table " & TableName & "", cdbc.Connection)
                    If Not cDropTable.Success Then
                        ReplyObject.Success = False
                        ReplyObject.ErrorContext = cDropTable.ErrorContext
                        Return ReplyObject
                    End If
                End If
                ' The create SQL is a list of statements run in order on the connection with no
                ' transaction. The first failure stops the loop, and any statements that already
                ' ran stay in effect.
                Dim cSQL As List(Of String) = VisionObservationCategoryResponseModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sSQL In cSQL
                    Dim cCreateTable = ExecuteLocalSQL(sSQL, cdbc.Connection)
                    If Not cCreateTable.Success Then
                        ReplyObject.Success = False
                        ReplyObject.ErrorContext = cCreateTable.ErrorContext
                        Return ReplyObject
                    End If
                Next
                ReplyObject.ReplyObject = False
            End If
        End Using

        Return ReplyObject
    End Function

#Region "Lookup"

    ''' <summary>
    ''' Maps the reader's current row to a lookup model. The key and category columns are stored as
    ''' text and parsed with Guid.Parse. The section response goes through ReadSQLiteNullable
    ''' because it can be empty. Converting NoOfQuestionsAnswered to Byte throws an
    ''' OverflowException for stored values outside 0 to 255. The method is Shared and reads no
    ''' instance state.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKVisionObservationCategoryResponseModel
        Dim cLookupModel As LKVisionObservationCategoryResponseModel

        cLookupModel = New LKVisionObservationCategoryResponseModel With {.VisionObservationCategoryResponse = Guid.Parse(sdr("VisionObservationCategoryResponse")), .VisionObservationCategory = Guid.Parse(sdr("VisionObservationCategory")), .VisionObservationSectionResponse = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VisionObservationSectionResponse"), "Guid"), .NoOfQuestionsAnswered = CType(sdr("NoOfQuestionsAnswered"), System.Byte)}

        Return cLookupModel
    End Function

    ''' <summary>
    ''' Returns a select with no clause, and callers append their own " where ..." text. Because it
    ''' selects every column, every column that ReadLookup reads is present.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName = "tblVisionObservationCategoryResponse"
        If Me.UseMasterDatabase = True Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

#End Region

#Region "Local Controller Functions"

#Region "Async Functions"

    ''' <summary>
    ''' Paging and filtering are delegated to the base GetToSyncAsync using the entity name.
    ''' ConfigureAwait(False) lets the continuation run without the caller's synchronisation
    ''' context.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationCategoryResponseModel))
        Return Await GetToSyncAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that single writes and batch writes share the
    ''' same upsert, timestamp rules and transaction.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseToSyncAsync(RecordInSync As Boolean, VisionObservationCategoryResponseModel As VisionObservationCategoryResponseModel) As Task(Of ServerReplyContext)

        Return Await UpdateVisionObservationCategoryResponseListToSyncAsync(RecordInSync:=RecordInSync, VisionObservationCategoryResponseModels:=New List(Of VisionObservationCategoryResponseModel) From {VisionObservationCategoryResponseModel})

    End Function

    ''' <summary>
    ''' Upserts each model by key: it checks whether the row exists, then updates or inserts it. The
    ''' whole batch is committed only after every model succeeds. An empty list commits nothing and
    ''' returns a default reply. RecordInSync True marks rows as matching the server, with
    ''' ModifiedDateTime set to null and LastSyncDateTime set to now. False marks them as local
    ''' changes still to send.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseListToSyncAsync(RecordInSync As Boolean, VisionObservationCategoryResponseModels As List(Of VisionObservationCategoryResponseModel)) As Task(Of ServerReplyContext)
        Dim cReply As New ServerReplyContext

        Dim TableName = "tblVisionObservationCategoryResponse"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Using cDBC As New DatabaseConnection

            ' In Microsoft.Data.Sqlite the Boolean argument asks for a deferred transaction, so
            ' locks are taken only when the first statement touches the database.
            Using cTrans = cDBC.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model. Each use clears
                ' and re-adds its parameters so that values from the previous model are not
                ' carried over.
                Dim cSQLExists As New SqliteCommand("Select [VisionObservationCategoryResponse] from " & TableName & " where VisionObservationCategoryResponse = @VisionObservationCategoryResponse", cDBC.Connection, cTrans)
                cSQLExists.CommandType = Data.CommandType.Text

                Dim cSQLUpdate As New SqliteCommand("Update " & TableName & " Set [VisionObservationCategoryResponse] = @VisionObservationCategoryResponse,[VisionObservationCategory] = @VisionObservationCategory,[VisionObservationSectionResponse] = @VisionObservationSectionResponse,[NoOfQuestionsAnswered] = @NoOfQuestionsAnswered,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationCategoryResponse]= @VisionObservationCategoryResponse", cDBC.Connection, cTrans)
                cSQLUpdate.CommandType = Data.CommandType.Text

                ' New rows always start with RecordDeleted 0. The update statement does not set
                ' RecordDeleted, so updating a soft-deleted row leaves it deleted.
                Dim cSQLInsert As New SqliteCommand("Insert into " & TableName & "([VisionObservationCategoryResponse],[VisionObservationCategory],[VisionObservationSectionResponse],[NoOfQuestionsAnswered],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationCategoryResponse,@VisionObservationCategory,@VisionObservationSectionResponse,@NoOfQuestionsAnswered,@ModifiedDateTime,@LastSyncDateTime,0)", cDBC.Connection, cTrans)
                cSQLInsert.CommandType = Data.CommandType.Text

                Try

                    For Each cVisionObservationCategoryResponse In VisionObservationCategoryResponseModels
                        Dim bExists As Boolean = False

                        cSQLExists.Parameters.Clear()
                        ' Keys are bound as Guid text, which is the same form ReadLookup parses
                        ' back and the lookup predicates compare against.
                        cSQLExists.Parameters.AddWithValue("@VisionObservationCategoryResponse", cVisionObservationCategoryResponse.VisionObservationCategoryResponse.ToString())

                        Try
                            ' The reader is drained only to find out whether any row matches, and
                            ' bExists becomes True if one does.
                            Using cReader = Await cSQLExists.ExecuteReaderAsync
                                Do While cReader.Read
                                    bExists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            cReply.Success = False
                            cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                            cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLExists)
                            Return cReply
                        End Try

                        If bExists = True Then
                            cSQLUpdate.Parameters.Clear()
                            Try
                                cSQLUpdate.Parameters.AddWithValue("@VisionObservationCategoryResponse", cVisionObservationCategoryResponse.VisionObservationCategoryResponse.ToString())
                                cSQLUpdate.Parameters.AddWithValue("@VisionObservationCategory", cVisionObservationCategoryResponse.VisionObservationCategory.ToString())
                                ' The nullable section response is converted with
                                ' SetSQLiteNullable, which pairs with ReadSQLiteNullable in
                                ' ReadLookup.
                                cSQLUpdate.Parameters.AddWithValue("@VisionObservationSectionResponse", CoreFunctions.SetSQLiteNullable(cVisionObservationCategoryResponse.VisionObservationSectionResponse, "Guid"))
                                cSQLUpdate.Parameters.AddWithValue("@NoOfQuestionsAnswered", cVisionObservationCategoryResponse.NoOfQuestionsAnswered)
                                ' Timestamps are written as "yyyy-MM-dd HH:mm:ss.fff" text in
                                ' local time (DateTime.Now), which gives millisecond precision and
                                ' sorts correctly as text. A null ModifiedDateTime together with a
                                ' fresh LastSyncDateTime records the row as matching the server.
                                If RecordInSync = True Then
                                    cSQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cSQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    ' For a local change, ModifiedDateTime is stamped now and the
                                    ' model's own LastSyncDateTime is kept, so the row still shows
                                    ' when it was last synced rather than looking synced.
                                    cSQLUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cSQLUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", cVisionObservationCategoryResponse.LastSyncDateTime))
                                End If

                                Await cSQLUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                cReply.Success = False
                                cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                                cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLUpdate)
                                Return cReply
                            End Try
                        Else
                            Try
                                cSQLInsert.Parameters.Clear()
                                cSQLInsert.Parameters.AddWithValue("@VisionObservationCategoryResponse", cVisionObservationCategoryResponse.VisionObservationCategoryResponse.ToString())
                                cSQLInsert.Parameters.AddWithValue("@VisionObservationCategory", cVisionObservationCategoryResponse.VisionObservationCategory.ToString())
                                cSQLInsert.Parameters.AddWithValue("@VisionObservationSectionResponse", CoreFunctions.SetSQLiteNullable(cVisionObservationCategoryResponse.VisionObservationSectionResponse, "Guid"))
                                cSQLInsert.Parameters.AddWithValue("@NoOfQuestionsAnswered", cVisionObservationCategoryResponse.NoOfQuestionsAnswered)
                                ' Inserts follow the same timestamp rule as updates, so a row's
                                ' sync state does not depend on whether it existed before.
                                If RecordInSync = True Then
                                    cSQLInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cSQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cSQLInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cSQLInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", cVisionObservationCategoryResponse.LastSyncDateTime))
                                End If
                                Await cSQLInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                cReply.Success = False
                                cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                                cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLInsert)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return cReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers. It adds the connection
                    ' string to the error instead of command text because the failure is not tied
                    ' to one command.
                    cReply.Success = False
                    cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                    cReply.ErrorContext.AdditionalInformation = "Connection String : " & cDBC.Connection.ConnectionString
                    Return cReply
                End Try

                ' Reached only when the loop finished without returning, so the batch becomes
                ' visible as a whole.
                cTrans.Commit()

            End Using

        End Using

        Return cReply
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. Otherwise it is soft-deleted by setting
    ''' RecordDeleted to 1, which hides it from every local lookup while keeping it for sync. A key
    ''' that matches no row changes nothing and reports no error.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryResponseToSyncAsync(RecordInSync As Boolean, VisionObservationCategoryResponse As Guid) As Task(Of ServerReplyContext)
        Dim cReply As New ServerReplyContext

        Dim TableName = "tblVisionObservationCategoryResponse"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Using cDBC As New DatabaseConnection
            Using cTrans = cDBC.Connection.BeginTransaction(True)
                ' A failed delete is reported through cReply with the command text attached in
                ' AdditionalInformation.
                If RecordInSync = True Then
                    Using cSQLDelete As New SqliteCommand("Delete from " & TableName & " where [VisionObservationCategoryResponse] = @VisionObservationCategoryResponse", cDBC.Connection, cTrans)
                        cSQLDelete.CommandType = Data.CommandType.Text

                        Try
                            cSQLDelete.Parameters.AddWithValue("@VisionObservationCategoryResponse", VisionObservationCategoryResponse.ToString())
                            Await cSQLDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cReply.Success = False
                            cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                            cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLDelete)
                        End Try
                    End Using
                Else
                    ' The soft delete only sets the flag and leaves the timestamps unchanged.
                    Using cSQLDelete As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationCategoryResponse] = @VisionObservationCategoryResponse", cDBC.Connection, cTrans)
                        cSQLDelete.CommandType = Data.CommandType.Text

                        Try
                            cSQLDelete.Parameters.AddWithValue("@VisionObservationCategoryResponse", VisionObservationCategoryResponse.ToString())
                            Await cSQLDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cReply.Success = False
                            cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                            cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLDelete)
                        End Try
                    End Using
                End If

                cTrans.Commit()
            End Using
        End Using

        Return cReply
    End Function

    ''' <summary>
    ''' Works like the single delete but covers a set of keys with one statement inside one
    ''' transaction.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryResponseListToSyncAsync(RecordInSync As Boolean, syncVisionObservationCategoryResponseGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim cReply As New ServerReplyContext

        Dim TableName = "tblVisionObservationCategoryResponse"
        If Me.UseMasterDatabase Then TableName &= "Master"

        ' Builds a quoted, comma-separated key list. For two Guids g1 and g2, the first pass adds
        ' 'g1' with no comma, the second adds ,'g2', and the result is 'g1','g2'. The list is
        ' placed straight into the IN clause.
        Dim sGuids As String = ""
        For Each sGuid In syncVisionObservationCategoryResponseGuids
            If sGuids <> "" Then sGuids &= ","
            sGuids &= "'" & sGuid.ToString & "'"
        Next

        Using cDBC As New DatabaseConnection
            Using cTrans = cDBC.Connection.BeginTransaction(True)
                ' The list is part of the SQL text, so these commands take no parameters.
                If RecordInSync = True Then
                    Using cSQLDelete As New SqliteCommand("Delete from " & TableName & " where [VisionObservationCategoryResponse] In (" & sGuids & ")", cDBC.Connection, cTrans)
                        cSQLDelete.CommandType = Data.CommandType.Text

                        Try
                            Await cSQLDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cReply.Success = False
                            cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                            cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLDelete)
                        End Try
                    End Using
                Else
                    Using cSQLDelete As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationCategoryResponse] In (" & sGuids & ")", cDBC.Connection, cTrans)
                        cSQLDelete.CommandType = Data.CommandType.Text

                        Try
                            Await cSQLDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cReply.Success = False
                            cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                            cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQLDelete)
                        End Try
                    End Using
                End If

                cTrans.Commit()
            End Using
        End Using

        Return cReply
    End Function

    ''' <summary>
    ''' Every local lookup passes through here. The predicate is wrapped in parentheses so that an
    ''' Or inside it cannot bypass the deleted filter. For example, Predicate "A Or B" becomes "
    ''' where (A Or B) and &lt;table&gt;.RecordDeleted = 0 order by ...". An empty predicate returns
    ''' every row that is not deleted.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim cReply As New ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel)
        Dim cResults As New List(Of LKVisionObservationCategoryResponseModel)

        Dim TableName = "tblVisionObservationCategoryResponse"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Dim SQL As String = ""
        ' The sort order comes from the base class. When it is empty, rows are ordered by
        ' VisionObservationCategory.
        Dim sOrderString As String = GetLookupListSortOrder()
        If sOrderString = "" Then
            sOrderString = "order by " & TableName & ".VisionObservationCategory"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & sOrderString

        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sOrderString
        End If

        Using cDBC As New DatabaseConnection

            Using cSQL As New SqliteCommand(SQL, cDBC.Connection)
                Try
                    cSQL.CommandType = Data.CommandType.Text
                    Using cSDR = Await cSQL.ExecuteReaderAsync
                        Do While cSDR.Read
                            cResults.Add(ReadLookup(cSDR))
                        Loop
                    End Using
                    ' A query that finds no rows still succeeds, with an empty ModelList.
                    cReply.ModelList = cResults
                    Return cReply
                Catch ex As Exception
                    cReply.Success = False
                    cReply.ErrorContext = GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                    cReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cSQL)
                    Return cReply
                End Try

            End Using

        End Using
    End Function

    ''' <summary>
    ''' Finds one row by key through the shared lookup. Soft-deleted rows are filtered out, so a key
    ''' that exists only as a deleted row gives Success with a Model of Nothing, the same as a
    ''' missing key. Errors are copied with SetError.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupItemAsync(VisionObservationCategoryResponse As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim cReply As New ServerLKModelReplyContext(Of LKVisionObservationCategoryResponseModel)

        Dim TableName = If(Me.UseMasterDatabase = True, "tblVisionObservationCategoryResponseMaster", "tblVisionObservationCategoryResponse")
        ' The Guid is placed inside single quotes so it compares as text with the stored key, and
        ' the column is qualified with the table name used in the lookup SQL.
        Dim cLookupList = Await VisionObservationCategoryResponseLookupAsync(String.Format(TableName & ".VisionObservationCategoryResponse = '{0}'", VisionObservationCategoryResponse))

        If cLookupList.Success = True Then
            cReply.Model = cLookupList.ModelList.FirstOrDefault
        Else
            cReply.SetError(cLookupList.ErrorContext, "")
        End If

        Return cReply
    End Function

    ''' <summary>
    ''' Returns every row that is not deleted for the category, in the default or configured sort
    ''' order.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupByVisionObservationCategoryAsync(VisionObservationCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim cReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel)
        Dim TableName = If(Me.UseMasterDatabase = True, "tblVisionObservationCategoryResponseMaster", "tblVisionObservationCategoryResponse")
        cReply = Await VisionObservationCategoryResponseLookupAsync(String.Format("{0}.VisionObservationCategory = '{1}'", TableName, VisionObservationCategory))

        Return cReply
    End Function

    ''' <summary>
    ''' Filters on the section response. Rows whose section response is empty never match a Guid.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupByVisionObservationSectionResponseAsync(VisionObservationSectionResponse As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim cReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel)
        Dim TableName = If(Me.UseMasterDatabase = True, "tblVisionObservationCategoryResponseMaster", "tblVisionObservationCategoryResponse")
        cReply = Await VisionObservationCategoryResponseLookupAsync(String.Format("{0}.VisionObservationSectionResponse = '{1}'", TableName, VisionObservationSectionResponse))

        Return cReply
    End Function

    ''' <summary>
    ''' Both conditions are joined with And, and VisionObservationCategoryResponseLookupAsync then
    ''' wraps them in parentheses before adding the deleted filter.
    ''' </summary>
    Public Async Function VisionObservationCategoryResponseLookupByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse As Guid, VisionObservationCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel))
        Dim cReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel)
        Dim TableName = If(Me.UseMasterDatabase = True, "tblVisionObservationCategoryResponseMaster", "tblVisionObservationCategoryResponse")
        cReply = Await VisionObservationCategoryResponseLookupAsync(String.Format(TableName & ".VisionObservationSectionResponse = '{0}' And " & TableName & ".VisionObservationCategory = '{1}'", VisionObservationSectionResponse, VisionObservationCategory))

        Return cReply
    End Function

#End Region

#Region "Live API Functions"

    ''' <summary>
    ''' Builds the query text for the base helper. With the defaults it is
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because Boolean interpolation writes
    ''' True or False.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))

        Dim SQLQuery As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseModelList", SQLQuery).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Fetches a single model by key through GetModelAsync, using the entity name as the route.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseModelAsync(VisionObservationCategoryResponse As Guid) As Task(Of ServerModelReplyContext(Of VisionObservationCategoryResponseModel))

        Dim SQLQuery As String = $"VisionObservationCategoryResponse={VisionObservationCategoryResponse}"

        Return Await GetModelAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", SQLQuery).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same pattern as the model list call, with the category key as the only query value.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseModelListByVisionObservationCategoryAsync(VisionObservationCategory As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))

        Dim SQLQuery As String = $"VisionObservationCategory={VisionObservationCategory}"

        Return Await GetModelListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseModelListByVisionObservationCategory", SQLQuery).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same pattern, filtered by the section response key.
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseModelListByVisionObservationSectionResponseAsync(VisionObservationSectionResponse As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))

        Dim SQLQuery As String = $"VisionObservationSectionResponse={VisionObservationSectionResponse}"

        Return Await GetModelListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseModelListByVisionObservationSectionResponse", SQLQuery).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The section response is nullable here. When it is Nothing, interpolation writes empty text,
    ''' so the query becomes
    ''' "VisionObservationSectionResponse=&amp;VisionObservationCategory=&lt;guid&gt;".
    ''' </summary>
    Public Async Function GetVisionObservationCategoryResponseModelListByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse As Guid?, VisionObservationCategory As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))

        Dim SQLQuery As String = $"VisionObservationSectionResponse={VisionObservationSectionResponse}&VisionObservationCategory={VisionObservationCategory}"

        Return Await GetModelListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse/GetVisionObservationCategoryResponseModelListByVisionObservationSectionResponseVisionObservationCategory", SQLQuery).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Change tracking is accepted only after a successful send, so a failed send leaves the
    ''' model's pending flags as they were.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseModelAsync(VisionObservationCategoryResponseModel As VisionObservationCategoryResponseModel) As Task(Of ServerReplyContext)
        Dim cReply = Await UpdateModelAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", VisionObservationCategoryResponseModel).ConfigureAwait(False)
        If cReply.Success Then
            VisionObservationCategoryResponseModel.AcceptAllChanges()
        End If
        Return cReply
    End Function

    ''' <summary>
    ''' An empty input returns a default reply without calling the service. Otherwise only added,
    ''' modified or deleted models are sent. For example, three models with one modified send one
    ''' model, and only that one has its changes accepted on success. If nothing is pending, the
    ''' service is still called with an empty list.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryResponseModelListAsync(VisionObservationCategoryResponseModels As List(Of VisionObservationCategoryResponseModel)) As Task(Of ServerReplyContext)

        Dim cSendCollection As List(Of VisionObservationCategoryResponseModel)

        If VisionObservationCategoryResponseModels.Count <= 0 Then
            Return New ServerReplyContext
        Else
            ' Or is used without short-circuiting, so both IsAddedOrModified and IsDeleted are
            ' read for every model.
            cSendCollection = (From m In VisionObservationCategoryResponseModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cReply = Await UpdateModelListAsync(Of VisionObservationCategoryResponseModel)("VisionObservationCategoryResponse", cSendCollection).ConfigureAwait(False)
            If cReply.Success Then
                For Each m As VisionObservationCategoryResponseModel In cSendCollection
                    m.AcceptAllChanges()
                Next
            End If
            Return cReply
        End If

    End Function

#End Region

#End Region

End Class
