' Keeps a local SQLite copy of holiday allowance records and passes model reads and writes on to
' remote calls inherited from TortenixBaseProxy. When UseMasterDatabase is set, every local method
' uses the table name with "Master" appended. ValidateLocalTable creates or rebuilds that table,
' and the local read and write methods depend on it already existing. The sync methods upsert or
' delete rows and mark each one as in sync or locally changed. The lookup methods read the rows
' that are not soft-deleted through LookupSQL and ReadLookup. Each local method opens and disposes
' its own DatabaseConnection, so no connection or transaction is shared between calls.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

''' <summary>
''' Each instance holds only the settings inherited from the base proxy. The local table name and
''' the remote endpoint paths are rebuilt inside every method.
''' </summary>
Public Class HolidayAllowanceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base
    ''' constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, but the Boolean-only overload below
    ''' defaults it to False. Check which overload a caller binds to before relying on that setting.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any remote call made through this instance uses the base default.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "SQLite"

    ''' <summary>
    ''' ReplyObject stays True when the table already exists at the required version. It is False
    ''' when the table was just dropped and recreated. On failure, Success is False and ErrorContext
    ''' is copied from the failing step.
    ''' </summary>
    Public Function ValidateLocalTable() As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim sri As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblHolidayAllowance"
        If UseMasterDatabase Then tableName &= "Master"
        Using lcl As New DatabaseConnection()
            ' Raising this number makes the next call drop and recreate the table, which discards
            ' every local row.
            Dim iRequiredVersion As Integer = 1
            Dim sr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, lcl.Connection)
            If Not sr.Success Then
                ' Converts the failed Integer reply into a Boolean reply that carries its error,
                ' with the value False.
                sri = sr.AsServerObjectReplyContext(Of Boolean)(False)
                Return sri
            End If
            Dim st As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, lcl.Connection)
            ' Returns the TableExists reply unchanged, so its error reaches the caller directly.
            If Not st.Success Then Return st
            ' Rebuilds the table when the stored version differs from 1 or when the table is
            ' missing. For example, stored version 0 with the table present leads to a drop and
            ' then a create.
            If sr.ReplyObject <> iRequiredVersion OrElse Not st.ReplyObject Then
                Dim sql As String
                Dim sra As ServerReplyContext
                'Drop old table
                If st.ReplyObject Then
                    sql = "Drop table " & tableName & ""
                    sra = LocalDatabase.ExecuteLocalSQL(sql, lcl.Connection)
                    If Not sra.Success Then
                        sri.Success = False
                        sri.ErrorContext = sra.ErrorContext
                        Return sri
                    End If
                End If
                'Run Create sql
                Dim sl As List(Of String) = HolidayAllowanceModel.GetCreateSQLite(UseMasterDatabase)
                ' Runs the create statements in list order with no transaction. A failure stops
                ' the loop and leaves the earlier statements applied.
                For Each s As String In sl
                    sra = LocalDatabase.ExecuteLocalSQL(s, lcl.Connection)
                    If Not sra.Success Then
                        sri.Success = False
                        sri.ErrorContext = sra.ErrorContext
                        Return sri
                    End If
                Next
                ' False tells the caller the table was rebuilt on this call rather than already
                ' being valid.
                sri.ReplyObject = False

            End If
        End Using
        Return sri
    End Function

    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKHolidayAllowanceModel
        ' The GUID columns are stored as text and parsed back with Guid.Parse, so text that is not
        ' a GUID throws. Inside HolidayAllowanceLookupAsync that exception is caught and the whole
        ' lookup fails. The year and day columns are assigned from the reader's Object values by
        ' implicit conversion.
        Dim oNew As New LKHolidayAllowanceModel With {.HolidayAllowance = Guid.Parse(CType(sdr("HolidayAllowance"), String)), .ContactID = Guid.Parse(CType(sdr("ContactID"), String)), .AllowanceYear = sdr("AllowanceYear"), .AllowanceDays = sdr("AllowanceDays")}
        Return oNew
    End Function

    ''' <summary>
    ''' Returns a SELECT with no WHERE clause. HolidayAllowanceLookupAsync appends the filter and
    ''' the sort order after it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sTableName As String = "tblHolidayAllowance"
        If UseMasterDatabase Then sTableName &= "Master"
        Return "Select * from " & sTableName & ""
    End Function

    Public Async Function UpdateHolidayAllowanceToSyncAsync(RecordInSync As Boolean, HolidayAllowanceModel As HolidayAllowanceModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a list so it goes through the same transaction and timestamp
        ' rules as a batch.
        Return Await UpdateHolidayAllowanceListToSyncAsync(RecordInSync, New List(Of HolidayAllowanceModel) From {HolidayAllowanceModel})
    End Function

    ''' <summary>
    ''' Upserts each model: a SELECT on the key chooses between UPDATE and INSERT. All rows share
    ''' one transaction, and the first failure returns with the command text attached to the error.
    ''' </summary>
    Public Async Function UpdateHolidayAllowanceListToSyncAsync(RecordInSync As Boolean, HolidayAllowanceModels As List(Of HolidayAllowanceModel)) As Task(Of ServerReplyContext)
        Dim sRet As New ServerReplyContext
        Dim TableName As String = "tblHolidayAllowance"
        If UseMasterDatabase Then TableName &= "Master"

        Using lcl As New DatabaseConnection
            ' The True argument asks for a deferred transaction. SQLite then takes its locks on
            ' the first read or write instead of at the start.
            Using lclTrans As SqliteTransaction = lcl.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every item. Their parameters
                ' are cleared and added again on each pass.
                Using sqlExists As New SqliteCommand("Select [HolidayAllowance] from " & TableName & " where HolidayAllowance = @HolidayAllowance", lcl.Connection, lclTrans)
                    sqlExists.CommandType = CommandType.Text
                    Using sqlUpdate As New SqliteCommand("Update " & TableName & " Set [HolidayAllowance] = @HolidayAllowance,[ContactID] = @ContactID,[AllowanceYear] = @AllowanceYear,[AllowanceDays] = @AllowanceDays,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [HolidayAllowance]= @HolidayAllowance", lcl.Connection, lclTrans)
                        sqlUpdate.CommandType = CommandType.Text
                        ' An insert always writes RecordDeleted as 0. The update statement does
                        ' not set RecordDeleted, so a soft-deleted row keeps its flag when it is
                        ' updated.
                        Using sqlInsert As New SqliteCommand("Insert into " & TableName & "([HolidayAllowance],[ContactID],[AllowanceYear],[AllowanceDays],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@HolidayAllowance,@ContactID,@AllowanceYear,@AllowanceDays,@ModifiedDateTime,@LastSyncDateTime,0)", lcl.Connection, lclTrans)
                            sqlInsert.CommandType = CommandType.Text
                            Try
                                For Each item As HolidayAllowanceModel In HolidayAllowanceModels
                                    Dim exists As Boolean = False
                                    ' AddWithValue appends a parameter, so without this Clear a
                                    ' second item would add a duplicate @HolidayAllowance.
                                    sqlExists.Parameters.Clear()
                                    ' The key is bound as Guid.ToString text, the same form the
                                    ' insert stores. That keeps the equality match on the text
                                    ' column consistent.
                                    sqlExists.Parameters.AddWithValue("@HolidayAllowance", item.HolidayAllowance.ToString())
                                    Try
                                        Using sdr As SqliteDataReader = Await sqlExists.ExecuteReaderAsync
                                            ' Any returned row marks the key as present. The loop
                                            ' only drains the reader.
                                            While sdr.Read()
                                                exists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        sRet.Success = False
                                        sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlExists)
                                        Return sRet
                                    End Try
                                    If exists Then
                                        sqlUpdate.Parameters.Clear()
                                        Try
                                            sqlUpdate.Parameters.AddWithValue("@HolidayAllowance", item.HolidayAllowance.ToString())
                                            sqlUpdate.Parameters.AddWithValue("@ContactID", item.ContactID.ToString())
                                            sqlUpdate.Parameters.AddWithValue("@AllowanceYear", item.AllowanceYear)
                                            sqlUpdate.Parameters.AddWithValue("@AllowanceDays", item.AllowanceDays)
                                            ' When RecordInSync is True, ModifiedDateTime is set
                                            ' to NULL and LastSyncDateTime to now, so the row
                                            ' counts as matching the server. When it is False,
                                            ' ModifiedDateTime is set to now and the model's own
                                            ' LastSyncDateTime is kept. The pattern yyyy-MM-dd
                                            ' HH:mm:ss.fff writes local time to the millisecond as
                                            ' text, so the values sort in time order as strings.
                                            If RecordInSync Then
                                                sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                                            End If
                                            Await sqlUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            sRet.Success = False
                                            sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlUpdate)
                                            Return sRet
                                        End Try
                                    Else
                                        Try
                                            sqlInsert.Parameters.Clear()
                                            sqlInsert.Parameters.AddWithValue("@HolidayAllowance", item.HolidayAllowance.ToString())
                                            sqlInsert.Parameters.AddWithValue("@ContactID", item.ContactID.ToString())
                                            sqlInsert.Parameters.AddWithValue("@AllowanceYear", item.AllowanceYear)
                                            sqlInsert.Parameters.AddWithValue("@AllowanceDays", item.AllowanceDays)
                                            ' Applies the same RecordInSync rule as the update
                                            ' branch, so an inserted row gets the same sync
                                            ' markers an updated row would.
                                            If RecordInSync Then
                                                sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item.LastSyncDateTime))
                                            End If
                                            Await sqlInsert.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            sRet.Success = False
                                            sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlInsert)
                                            Return sRet
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                sRet.Success = False
                                sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sRet.ErrorContext.AdditionalInformation = "Connection String : " & lcl.Connection.ConnectionString
                                Return sRet
                            End Try
                            ' Every failure returns before this line, so its earlier rows roll
                            ' back, and the failure is reported through sRet.
                            lclTrans.Commit()
                        End Using
                    End Using
                End Using
            End Using
        End Using

        Return sRet
    End Function

    ''' <summary>
    ''' With RecordInSync True, the row is physically deleted. Otherwise RecordDeleted is set to 1,
    ''' which keeps the row and hides it from the lookups.
    ''' </summary>
    Public Async Function DeleteHolidayAllowanceToSyncAsync(RecordInSync As Boolean, HolidayAllowance As Guid) As Task(Of ServerReplyContext)
        Dim sRet As New ServerReplyContext
        Dim sTableName As String = "tblHolidayAllowance"
        If UseMasterDatabase Then sTableName &= "Master"

        Using lcl As New DatabaseConnection
            Using lclTrans As SqliteTransaction = lcl.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & sTableName & " where [HolidayAllowance] = @HolidayAllowance", lcl.Connection, lclTrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            ' Binds the key as Guid.ToString text, matching the form the sync
                            ' writes store.
                            cmd.Parameters.AddWithValue("@HolidayAllowance", HolidayAllowance.ToString())
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRet.Success = False
                            sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [HolidayAllowance] = @HolidayAllowance", lcl.Connection, lclTrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@HolidayAllowance", HolidayAllowance.ToString())
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRet.Success = False
                            sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Commit runs whether or not the command failed. The caller learns of a failure
                ' only through sRet.
                lclTrans.Commit()
            End Using
        End Using

        Return sRet
    End Function


    ''' <summary>
    ''' Works like the single delete, but builds one IN list from the GUIDs instead of binding a
    ''' parameter. Two GUIDs produce 'g1','g2', and an empty list produces In ().
    ''' </summary>
    Public Async Function DeleteHolidayAllowanceListToSyncAsync(RecordInSync As Boolean, syncHolidayAllowanceGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim sRet As New ServerReplyContext
        Dim sTableName As String = "tblHolidayAllowance"
        If UseMasterDatabase Then sTableName &= "Master"
        Dim stWhere As String = ""
        For Each guid As Guid In syncHolidayAllowanceGuids
            If stWhere <> "" Then stWhere &= ","
            ' Guid.ToString gives the same text as the stored keys, which is why the quoted
            ' literals match the rows.
            stWhere &= "'" & guid.ToString & "'"

        Next
        Using lcl As New DatabaseConnection
            Using lclTrans As SqliteTransaction = lcl.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & sTableName & " where [HolidayAllowance] In (" & stWhere & ")", lcl.Connection, lclTrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRet.Success = False
                            sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & sTableName & " Set RecordDeleted = 1 where [HolidayAllowance] In (" & stWhere & ")", lcl.Connection, lclTrans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sRet.Success = False
                            sRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' As in the single delete, the commit runs even after a caught failure, and the
                ' failure reaches the caller only through sRet.
                lclTrans.Commit()
            End Using
        End Using

        Return sRet
    End Function


#End Region

#Region "Lookup"

    ''' <summary>
    ''' Predicate is a raw SQL fragment. It is wrapped in parentheses and ANDed with RecordDeleted =
    ''' 0, so "a OR b" becomes "where (a OR b) and tbl.RecordDeleted = 0 order by …" and
    ''' soft-deleted rows stay hidden. The query runs without a transaction.
    ''' </summary>
    Public Async Function HolidayAllowanceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKHolidayAllowanceModel))
        Dim lRet As New ServerLKModelListReplyContext(Of LKHolidayAllowanceModel)
        Dim lo As New List(Of LKHolidayAllowanceModel)

        Dim sTableName As String = "tblHolidayAllowance"
        If UseMasterDatabase Then sTableName &= "Master"
        Dim stSQL As String = ""

        Dim stOrderBy As String = GetLookupListSortOrder()
        ' The sort clause is appended verbatim, so a value returned by GetLookupListSortOrder must
        ' include the ORDER BY keywords itself.
        If stOrderBy = "" Then stOrderBy = "order by " & sTableName & ".ContactID"

        stSQL = LookupSQL()
        If Predicate = "" Then
            stSQL &= " where " & sTableName & ".RecordDeleted = 0 " & stOrderBy
        Else
            stSQL &= " where (" & Predicate & ") and " & sTableName & ".RecordDeleted = 0 " & stOrderBy
        End If
        Using lcl As New DatabaseConnection
            Using sqlLookup As New SqliteCommand(stSQL, lcl.Connection)
                Try
                    sqlLookup.CommandType = CommandType.Text
                    Using objsdr As SqliteDataReader = Await sqlLookup.ExecuteReaderAsync

                        While objsdr.Read()
                            lo.Add(ReadLookup(objsdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read. When an error
                    ' occurs the reply carries no partial list from this call.
                    lRet.ModelList = lo
                Catch ex As Exception
                    lRet.Success = False
                    lRet.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lRet.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlLookup)
                End Try
            End Using
        End Using
        Return lRet
    End Function

    ''' <summary>
    ''' Builds a predicate qualified with the table name and returns the first match. Model is
    ''' Nothing when the key is missing or the row is soft-deleted.
    ''' </summary>
    Public Async Function HolidayAllowanceLookupItemAsync(HolidayAllowance As Guid) As Task(Of ServerLKModelReplyContext(Of LKHolidayAllowanceModel))
        Dim lRet As New ServerLKModelReplyContext(Of LKHolidayAllowanceModel)
        Dim stTableName As String = If(UseMasterDatabase, "tblHolidayAllowanceMaster", "tblHolidayAllowance")
        ' String.Format writes the Guid in the same text form as the stored keys, so the quoted
        ' comparison can match.
        Dim lrto As ServerLKModelListReplyContext(Of LKHolidayAllowanceModel) = Await HolidayAllowanceLookupAsync(String.Format(stTableName & ".HolidayAllowance = '{0}'", HolidayAllowance))
        If lrto.Success Then
            lRet.Model = lrto.ModelList.FirstOrDefault()
        Else
            ' Copies the list lookup's error into the single-item reply.
            lRet.SetError(lrto.ErrorContext, "")
        End If
        Return lRet
    End Function

    Public Async Function HolidayAllowanceLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHolidayAllowanceModel))
        Dim stTableName As String = If(UseMasterDatabase, "tblHolidayAllowanceMaster", "tblHolidayAllowance")
        ' Filters on the text ContactID column through the same lookup, so the default sort and
        ' the soft-delete rule still apply.
        Return Await HolidayAllowanceLookupAsync(String.Format("{0}.ContactID = '{1}'", stTableName, ContactID))
    End Function

#End Region

#Region "Model"

    Public Async Function GetHolidayAllowanceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of HolidayAllowanceModel))
        ' Builds the query string for the remote call. IncludeArchive False, Offset 0 and Take
        ' 10000 produce IncludeArchive=False&Offset=0&Take=10000.
        Dim stParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' ConfigureAwait(False) resumes without the captured context. This applies to all the
        ' remote wrappers below.
        Return Await GetModelListAsync(Of HolidayAllowanceModel)("HolidayAllowance/GetHolidayAllowanceModelList", stParams).ConfigureAwait(False)
    End Function

    Public Async Function GetHolidayAllowanceModelAsync(HolidayAllowance As Guid) As Task(Of ServerModelReplyContext(Of HolidayAllowanceModel))
        Dim stParams As String = String.Format("HolidayAllowance={0}", HolidayAllowance)
        ' Fetches one model from the HolidayAllowance endpoint, keyed by the Guid text in the
        ' query string.
        Return Await GetModelAsync(Of HolidayAllowanceModel)("HolidayAllowance", stParams).ConfigureAwait(False)
    End Function

    Public Async Function GetHolidayAllowanceModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of HolidayAllowanceModel))
        Dim stParams As String = String.Format("ContactID={0}", ContactID)
        ' Returns the remote list of models that belong to one contact.
        Return Await GetModelListAsync(Of HolidayAllowanceModel)("HolidayAllowance/GetHolidayAllowanceModelListByContactID", stParams).ConfigureAwait(False)
    End Function

    Public Async Function UpdateHolidayAllowanceModelAsync(HolidayAllowanceModel As HolidayAllowanceModel) As Task(Of ServerReplyContext)
        Dim sret As ServerReplyContext = Await UpdateModelAsync(Of HolidayAllowanceModel)("HolidayAllowance", HolidayAllowanceModel).ConfigureAwait(False)
        If sret.Success Then
            ' Changes are accepted only on success. After a failure the model keeps its change
            ' tracking, so it can be sent again.
            HolidayAllowanceModel.AcceptAllChanges()
        End If
        Return sret
    End Function

    Public Async Function UpdateHolidayAllowanceModelListAsync(HolidayAllowanceModels As List(Of HolidayAllowanceModel)) As Task(Of ServerReplyContext)
        If HolidayAllowanceModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify,
            ' UpdateModelListAsync is still called with an empty list.
            Dim ModelsToSave As List(Of HolidayAllowanceModel) = HolidayAllowanceModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim sr As ServerReplyContext = Await UpdateModelListAsync(Of HolidayAllowanceModel)("HolidayAllowance", ModelsToSave).ConfigureAwait(False)
            If sr.Success Then
                For Each model As HolidayAllowanceModel In ModelsToSave
                    ' Clears change tracking on the models that were sent, and only after the
                    ' server reports success.
                    model.AcceptAllChanges()
                Next
            End If
            Return sr
        Else
            ' An empty input list makes no remote call and returns a new ServerReplyContext.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetHolidayAllowanceToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of HolidayAllowanceModel))
        ' Passes the sync window, paging values, customer, owner and split mode straight to the
        ' base GetToSyncAsync for the HolidayAllowance endpoint.
        Return Await GetToSyncAsync(Of HolidayAllowanceModel)("HolidayAllowance", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region


End Class
