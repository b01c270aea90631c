' Keeps a local SQLite table of SMS price records (tblSMSPrice, or tblSMSPriceMaster when a master
' flag is set) and passes list, single-item and update calls on to inherited helpers with a route
' name and a query-style predicate. Every method that touches the local table first calls
' ValidateLocalTable, which builds or rebuilds the table and records its version in tblSyncTables,
' caching the table name in LocalDatabase.ValidatedObjectList so the check runs once per name.
' Sync writes stamp either ModifiedDateTime or LastSyncDateTime depending on RecordInSync. Deletes
' either remove rows or set RecordDeleted, and lookups skip flagged rows. Failures come back as
' Success = False with an ErrorContext instead of being thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Each table-touching method builds its table name the same way: "tblSMSPrice", with "Master"
''' appended when the master flag is True, giving "tblSMSPriceMaster".
''' </summary>
Public Class SMSPriceProxy
    Inherits TortenixBaseProxy

    Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property after base construction; the parameterless
    ''' constructor does not assign it.
    ''' </summary>
    Sub New(APIKey As String)
        MyBase.New
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already matched the expected version, and False when
    ''' it had to be created or rebuilt in this call. That flag is later handed to GetToSyncAsync.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rVal As New ServerObjectReplyContext(Of Boolean)
        rVal.ReplyObject = True
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        ' Once a name is in ValidatedObjectList, later calls skip every check and return True,
        ' even if an earlier call rebuilt the table.
        If Not LocalDatabase.ValidatedObjectList.Contains(tblName) Then
            Dim intExpectedVersionNo As Integer = 1
            Dim myResults = LocalDatabase.GetLocalObjectVersionNo(tblName)
            ' A failed version lookup returns at once, and the name is not cached, so the next
            ' call tries again.
            If Not myResults.Success Then
                rVal = myResults.asServerObjectReplyContext(False)
                Return rVal
            Else
                Dim intLocalVersionNo = myResults.ReplyObject
                Dim myTblResults = LocalDatabase.TableExists(tblName)
                If Not myTblResults.Success Then
                    Return myTblResults
                End If
                ' Rebuild when the stored version differs from 1 or the table is missing. For
                ' example, a stored version of 0 with the table present leads to drop, create and
                ' a version update to 1.
                If intLocalVersionNo <> intExpectedVersionNo OrElse Not myTblResults.ReplyObject Then
                    If myTblResults.ReplyObject Then
                        ' The CREATE below has no existence guard, so an existing table must be
                        ' dropped first; any local rows in it are lost.
                        Dim myDropResults = LocalDatabase.ExecuteLocalSQL("Drop table " & tblName & "")
                        If Not myDropResults.Success Then
                            rVal.Success = False
                            rVal.ErrorContext = myDropResults.ErrorContext
                            Return rVal
                        End If
                    End If
                    Dim strSQL As New Text.StringBuilder
                    strSQL.AppendLine("CREATE TABLE " & tblName & "(")
                    ' The key is stored as the text form of a Guid, which ReadLookup parses back
                    ' with Guid.Parse.
                    strSQL.AppendLine("  [SMSPrice] [text]  Not NULL Primary Key, ")
                    strSQL.AppendLine("  [SMSPriceDsc] [nvarchar]  Not NULL, ")
                    strSQL.AppendLine("  [NoOfTexts] [int]  Not NULL, ")
                    strSQL.AppendLine("  [Price] [money]  Not NULL, ")
                    strSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                    strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                    Dim myCreateResults = LocalDatabase.ExecuteLocalSQL(strSQL.ToString)
                    If Not myCreateResults.Success Then
                        rVal.Success = False
                        rVal.ErrorContext = myCreateResults.ErrorContext
                        Return rVal
                    End If
                    ' A version of -1 is handled as "no row in tblSyncTables yet", so a row is
                    ' inserted; any other value updates the existing row.
                    If intLocalVersionNo = -1 Then
                        myCreateResults = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tblName & "'," & intExpectedVersionNo & ")")
                        If Not myCreateResults.Success Then
                            rVal.Success = False
                            rVal.ErrorContext = myCreateResults.ErrorContext
                            Return rVal
                        End If
                    Else
                        myCreateResults = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & intExpectedVersionNo & " where TableName = '" & tblName & "'")
                        If Not myCreateResults.Success Then
                            rVal.Success = False
                            rVal.ErrorContext = myCreateResults.ErrorContext
                            Return rVal
                        End If
                    End If
                    ' Marks the result as "table was just built" for callers such as
                    ' GetSMSPriceToSyncAsync.
                    rVal.ReplyObject = False
                End If
                ' Reached both after a rebuild and when the table was already valid, so either way
                ' the check is not repeated for this name.
                LocalDatabase.ValidatedObjectList.Add(tblName)
            End If
        End If
        Return rVal
    End Function

    ''' <summary>
    ''' Reads the columns by name from a reader positioned on a row. Guid.Parse throws if the stored
    ''' key text is not a Guid, and the CType conversions throw on NULL values.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSMSPriceModel
        Dim rVal As New LKSMSPriceModel
        rVal.SMSPrice = Guid.Parse(CType(sdr.Item("SMSPrice"), String))
        rVal.SMSPriceDsc = CType(sdr.Item("SMSPriceDsc"), String)
        rVal.NoOfTexts = CType(sdr.Item("NoOfTexts"), Integer)
        rVal.Price = CType(sdr.Item("Price"), Decimal)
        rVal.Archive = CType(sdr.Item("Archive"), Boolean)
        Return rVal
    End Function

    ''' <summary>
    ''' Returns every column of the chosen table with no filter; the lookup methods append their own
    ''' where and order clauses.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        Return "Select * from " & tblName & ""
    End Function

    Public Async Function GetSMSPriceListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SMSPriceModel))
        ' Builds a query-string predicate. For example, False, 0, 50 gives
        ' "IncludeArchive=False&Offset=0&Take=50".
        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of SMSPriceModel)("SMSPrice/GetSMSPriceListAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetSMSPriceAsync(SMSPrice As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of SMSPriceModel))
        ' The Guid is written in its default hyphenated form, for example
        ' "SMSPrice=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx".
        Dim Predicate As String = $"SMSPrice={SMSPrice}"
        Return Await GetAsync(Of SMSPriceModel)("SMSPrice", Predicate, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateSMSPriceAsync(SMSPriceModel As SMSPriceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync(Of SMSPriceModel)("SMSPrice", SMSPriceModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges is called only after a successful update; on failure the model is left
        ' untouched.
        If cmd.Success Then
            SMSPriceModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    Public Async Function GetSMSPriceToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncSMSPriceModel))
        Dim rVal As ServerLKModelListReplyContext(Of syncSMSPriceModel)
        ' The table is validated first so the local table exists and its just-built flag can be
        ' passed on.
        Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
        If TableValidated.Success Then
            rVal = Await GetToSyncAsync(Of syncSMSPriceModel)("SMSPrice", TableValidated.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            rVal = New ServerLKModelListReplyContext(Of syncSMSPriceModel)
            ' Validation failure is reported through SetError with an empty message, and no fetch
            ' is attempted.
            rVal.SetError(TableValidated.ErrorContext, "")
        End If
        Return rVal
    End Function

    Public Async Function UpdateSMSPriceToSyncAsync(RecordInSync As Boolean, syncSMSPriceModel As syncSMSPriceModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so the same insert-or-update rules and error
        ' handling apply.
        Return Await UpdateSMSPriceListToSyncAsync(RecordInSync, New List(Of syncSMSPriceModel) From {syncSMSPriceModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table in list order. It stops at the first failing
    ''' command, so rows processed before the failure stay written.
    ''' </summary>
    Public Async Function UpdateSMSPriceListToSyncAsync(RecordInSync As Boolean, syncSMSPriceModels As List(Of syncSMSPriceModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidated.Success Then
            Return TableValidated.ToServerReplyContext
        End If
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        ' The three commands are created once and reused for each item; their parameters are
        ' cleared and re-added on every pass.
        Dim sqlSelect As New SqliteCommand("Select [SMSPrice] from " & tblName & " where SMSPrice = @SMSPrice", LocalDatabase.LocalDatabaseConnection)
        sqlSelect.CommandType = CommandType.Text
        Dim sqlUpdate As New SqliteCommand("Update " & tblName & " Set [SMSPrice] = @SMSPrice,[SMSPriceDsc] = @SMSPriceDsc,[NoOfTexts] = @NoOfTexts,[Price] = @Price,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SMSPrice]= @SMSPrice", LocalDatabase.LocalDatabaseConnection)
        sqlUpdate.CommandType = CommandType.Text
        Dim sqlInsert As New SqliteCommand("Insert into " & tblName & "([SMSPrice],[SMSPriceDsc],[NoOfTexts],[Price],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SMSPrice,@SMSPriceDsc,@NoOfTexts,@Price,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlInsert.CommandType = CommandType.Text
        Dim rVal As New ServerReplyContext
        Try
            For Each smsPrice In syncSMSPriceModels
                Dim blnRecordExists As Boolean = False
                ' On a new database every row is treated as absent and inserted, with no existence
                ' query.
                If LocalDatabase.IsNewDatabase Then
                    blnRecordExists = False
                Else
                    sqlSelect.Parameters.Clear()
                    sqlSelect.Parameters.AddWithValue("@SMSPrice", smsPrice.SMSPrice.ToString)
                    Try
                        Using sdr = Await sqlSelect.ExecuteReaderAsync()
                            ' Any returned row marks the key as present; the rows themselves are
                            ' not read.
                            Do While sdr.Read
                                blnRecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        rVal.Success = False
                        rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                        Return rVal
                    End Try
                End If
                ' An existing row is updated but its RecordDeleted value is left unchanged, so a
                ' soft-deleted row stays hidden from the lookups.
                If blnRecordExists Then
                    'Record was found 
                    sqlUpdate.Parameters.Clear()
                    Try
                        sqlUpdate.Parameters.AddWithValue("@SMSPrice", smsPrice.SMSPrice.ToString)
                        sqlUpdate.Parameters.AddWithValue("@SMSPriceDsc", smsPrice.SMSPriceDsc)
                        sqlUpdate.Parameters.AddWithValue("@NoOfTexts", smsPrice.NoOfTexts)
                        sqlUpdate.Parameters.AddWithValue("@Price", smsPrice.Price)
                        sqlUpdate.Parameters.AddWithValue("@Archive", smsPrice.Archive)
                        ' RecordInSync True means the row now matches the sync source:
                        ' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
                        ' Otherwise the row is marked locally modified and keeps the model's
                        ' LastSyncDateTime.
                        If RecordInSync Then
                            'Means that the record is being updated by the sync process 
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as minute-precision text. For example, 14:05:59 on
                            ' a given day becomes "yyyy-MM-dd 14:05", dropping the seconds.
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", smsPrice.LastSyncDateTime))
                        End If
                        Await sqlUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rVal.Success = False
                        rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                        Return rVal
                    End Try
                Else
                    'Insert record
                    Try
                        ' Inserted rows always start with RecordDeleted = 0, as fixed in the
                        ' insert statement.
                        sqlInsert.Parameters.Clear()
                        sqlInsert.Parameters.AddWithValue("@SMSPrice", smsPrice.SMSPrice.ToString)
                        sqlInsert.Parameters.AddWithValue("@SMSPriceDsc", smsPrice.SMSPriceDsc)
                        sqlInsert.Parameters.AddWithValue("@NoOfTexts", smsPrice.NoOfTexts)
                        sqlInsert.Parameters.AddWithValue("@Price", smsPrice.Price)
                        sqlInsert.Parameters.AddWithValue("@Archive", smsPrice.Archive)
                        If RecordInSync Then
                            'Means that the record is being updated by the sync process 
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", smsPrice.LastSyncDateTime))
                        End If
                        ' The insert takes the same timestamp rules as the update branch above.
                        Await sqlInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rVal.Success = False
                        rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                        ' Exit For leaves the loop and falls through to Return rVal with the error
                        ' set, the same outcome as the Return in the other branches.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            rVal.Success = False
            rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
            rVal.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' The Finally block disposes all three commands on every exit path, including the
            ' early Returns inside the loop.
            sqlSelect.Dispose()
            sqlUpdate.Dispose()
            sqlInsert.Dispose()
        End Try
        Return rVal
    End Function

    ''' <summary>
    ''' For a single key: when RecordInSync is True the row is physically deleted; otherwise it is
    ''' only flagged RecordDeleted = 1, so it stays in the table.
    ''' </summary>
    Public Async Function DeleteSMSPriceToSyncAsync(RecordInSync As Boolean, SMSPrice As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidated.Success Then
            Return TableValidated.ToServerReplyContext
        End If
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        Dim rVal As New ServerReplyContext
        ' A missing key is not an error; the command simply affects no rows and Success is left as
        ' set by the new context.
        If RecordInSync Then
            Using sqlDelete As New SqliteCommand("Delete from " & tblName & " where [SMSPrice] = @SMSPrice", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                Try
                    sqlDelete.Parameters.AddWithValue("@SMSPrice", SMSPrice.ToString)
                    Await sqlDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            ' The flagged row is excluded by both lookup methods, which filter on RecordDeleted =
            ' 0.
            Using sqlDelete As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [SMSPrice] = @SMSPrice", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                Try
                    sqlDelete.Parameters.AddWithValue("@SMSPrice", SMSPrice.ToString)
                    Await sqlDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        End If
        Return rVal
    End Function

    Public Async Function DeleteSMSPriceListToSyncAsync(RecordInSync As Boolean, syncSMSPriceGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidated.Success Then
            Return TableValidated.ToServerReplyContext
        End If
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        ' Builds a quoted, comma-separated list for the IN clause. For example, two ids give
        ' "'id1','id2'", and an empty list leaves the string empty.
        Dim strGuids As String = ""
        For Each id In syncSMSPriceGuids
            If strGuids <> "" Then strGuids &= ","
            strGuids = strGuids & "'" & id.ToString & "'"
        Next
        Dim rVal As New ServerReplyContext
        If RecordInSync Then
            ' All listed keys are handled in one statement, so either the whole command succeeds
            ' or its error is reported once.
            Using sqlDelete As New SqliteCommand("Delete from " & tblName & " where [SMSPrice] In (" & strGuids & ")", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                Try
                    Await sqlDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        Else
            ' Same key list, but the rows are flagged as deleted rather than removed.
            Using sqlDelete As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [SMSPrice] In (" & strGuids & ")", LocalDatabase.LocalDatabaseConnection)
                sqlDelete.CommandType = CommandType.Text
                Try
                    Await sqlDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDelete)
                End Try
            End Using
        End If
        Return rVal
    End Function

    ''' <summary>
    ''' Predicate is raw SQL text added to the where clause. The default sort is by description
    ''' unless GetLookupListSortOrder supplies one.
    ''' </summary>
    Public Async Function SMSPriceLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKSMSPriceModel))
        Dim rVal As New ServerLKModelListReplyContext(Of LKSMSPriceModel)
        Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        If TableValidated.Success Then
            Dim strSQL As String = ""
            ' The inherited sort order, when not empty, is appended as-is and must include its own
            ' "order by".
            Dim strSortOrder = GetLookupListSortOrder()
            If strSortOrder = "" Then
                strSortOrder = "order by " & tblName & ".SMSPriceDsc"
            End If
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                strSQL = strSQL & " where " & tblName & ".RecordDeleted = 0 " & strSortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter. For example, "Archive = 0" gives "Select * from
                ' tblSMSPrice where (Archive = 0) and tblSMSPrice.RecordDeleted = 0 order by
                ' tblSMSPrice.SMSPriceDsc".
                strSQL = strSQL & " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & strSortOrder
            End If
            Using sqlSelect As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlSelect.CommandType = CommandType.Text
                    ' Each row is mapped with ReadLookup, so a bad key or a NULL column lands in
                    ' the catch below and discards the partial list.
                    Using sdr = Await sqlSelect.ExecuteReaderAsync()
                        Do While sdr.Read
                            rVal.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return rVal
                Catch ex As Exception
                    rVal.Success = False
                    rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                    Return rVal
                End Try
            End Using
        Else
            rVal.Success = False
            rVal.ErrorContext = TableValidated.ErrorContext
        End If
        Return rVal
    End Function

    ''' <summary>
    ''' Looks up one non-deleted row by key. If none matches, Model is never assigned and the reply
    ''' is returned without an error.
    ''' </summary>
    Public Async Function SMSPriceLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKSMSPriceModel))
        Dim TableValidated = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidated.Success Then
            Return New ServerLKModelReplyContext(Of LKSMSPriceModel) With {.Success = False, .ErrorContext = TableValidated.ErrorContext}
        End If
        Dim tblName As String = "tblSMSPrice"
        If UseMasterDatabase Then
            tblName &= "Master"
        End If
        Dim rVal As New ServerLKModelReplyContext(Of LKSMSPriceModel)
        ' The Guid text is placed directly in quotes, matching the text form stored in the key
        ' column.
        Using sqlselect As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where SMSPrice = '{0}' and " & tblName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlselect.CommandType = CommandType.Text
                Using sdr = Await sqlselect.ExecuteReaderAsync()
                    ' SMSPrice is the primary key, so at most one row is read; the loop keeps the
                    ' last one it sees.
                    Do While sdr.Read
                        rVal.Model = ReadLookup(sdr)
                    Loop
                End Using
                Return rVal
            Catch ex As Exception
                rVal.Success = False
                rVal.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                rVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlselect)
                Return rVal
            End Try
        End Using
    End Function

End Class
