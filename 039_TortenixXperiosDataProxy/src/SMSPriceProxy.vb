' Keeps a local SQLite copy of SMS price rows and reads lookup models back from it. Every method
' chooses the table "tblSMSPrice", with "Master" appended when UseMasterDatabase is set, so the
' constructor's choice decides which table all later calls touch. ValidateLocalTable builds or
' rebuilds the table when its recorded version is not 1 or it is missing. The sync methods upsert
' or delete rows inside a transaction, and the lookup methods build a SELECT from LookupSQL and
' map each row through ReadLookup. Errors are caught and returned in reply contexts, with details
' from ProxyHelper, rather than thrown.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SMSPriceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key, master flag and service flag at whatever the base class sets.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' With an API key the unauthorised service flag defaults to True, while the constructor below
    ''' defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets only the table choice and service flag; APIKey is not assigned here.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


    ''' <summary>
    ''' ReplyObject stays True when the table already matched version 1, and becomes False when it
    ''' was dropped or created; any failed step sets Success to False and returns at once.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tblName = "tblSMSPrice"
        If Me.UseMasterDatabase = True Then tblName += "Master"
        Using db As New DatabaseConnection
            Dim TableVersionNo = 1
            Dim VersionCheck = LocalDatabase.GetLocalObjectVersionNo(tblName, db.Connection)
            If VersionCheck.Success = False Then
                ' A failed version check is returned as a failure carrying False.
                Return VersionCheck.AsServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim tableResult = LocalDatabase.TableExists(tblName, db.Connection)
            If tableResult.Success = False Then Return tableResult
            ' A rebuild happens when the stored version differs from 1 or the table is absent; for
            ' example a stored version of 0 with the table present drops it and recreates it,
            ' while version 1 with the table present changes nothing.
            If VersionCheck.ReplyObject <> TableVersionNo OrElse tableResult.ReplyObject = False Then
                ' The drop runs only when the table exists, since a plain DROP TABLE on a missing
                ' table is an error in SQLite.
                If tableResult.ReplyObject Then
                    Dim DropResult = LocalDatabase.ExecuteLocalSQL("Drop table " + tblName + "", db.Connection)
                    If DropResult.Success = False Then
                        ReplyContext.Success = DropResult.Success
                        ReplyContext.ErrorContext = DropResult.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' The create statements run one at a time with no transaction, so the first
                ' failure returns its error and earlier statements stay applied.
                Dim SQLList = SMSPriceModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each sql In SQLList
                    Dim CreateResult = LocalDatabase.ExecuteLocalSQL(sql, db.Connection)
                    If CreateResult.Success = False Then
                        ReplyContext.Success = CreateResult.Success
                        ReplyContext.ErrorContext = CreateResult.ErrorContext
                        Return ReplyContext
                    End If
                Next
                ReplyContext.ReplyObject = False
            End If
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Maps the row the reader is currently on, so the caller must have called Read first; the key
    ''' is stored as text and Guid.Parse turns it back into a Guid, throwing if the text is not a
    ''' Guid.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSMSPriceModel
        Dim smsPrice = New LKSMSPriceModel

        smsPrice.SMSPrice = Guid.Parse(CStr(sdr("SMSPrice")))
        smsPrice.SMSPriceDsc = sdr("SMSPriceDsc")
        smsPrice.NoOfTexts = sdr("NoOfTexts")
        smsPrice.Price = sdr("Price")
        smsPrice.Archive = sdr("Archive")

        Return smsPrice

    End Function

    ''' <summary>
    ''' Returns an unfiltered select of all columns, such as "Select * from tblSMSPriceMaster" in
    ''' master mode; SMSPriceLookupAsync appends the WHERE and ORDER BY clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tblName = "tblSMSPrice"
        If Me.UseMasterDatabase = True Then
            tblName += "Master"
        End If

        Dim sqlText = "Select * from " + tblName + ""

        Return sqlText

    End Function

    ''' <summary>
    ''' Upserts each model: a select by key decides between update and insert, and everything runs
    ''' in one transaction that is committed only after every model has been written. RecordInSync
    ''' True clears ModifiedDateTime and stamps LastSyncDateTime with the local time now; False
    ''' stamps ModifiedDateTime now and keeps the model's own LastSyncDateTime. Both stamps use the
    ''' text form yyyy-MM-dd HH:mm:ss.fff.
    ''' </summary>
    Public Async Function UpdateSMSPriceListToSyncAsync(RecordInSync As Boolean, SMSPriceModels As List(Of SMSPriceModel)) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext
        Dim tblName = "tblSMSPrice"
        If Me.UseMasterDatabase = True Then
            tblName += "Master"
        End If

        Using db As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken by the first statement instead of at BEGIN.
            Using sqlTran As SqliteTransaction = db.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model, so each pass
                    ' must clear their parameters before adding new ones.
                    Using sqlCmdSelect As New SqliteCommand("Select [SMSPrice] from " + tblName + " where SMSPrice = @SMSPrice", db.Connection, sqlTran)
                        sqlCmdSelect.CommandType = CommandType.Text

                        Using sqlCmdUpdate As New SqliteCommand("Update " + tblName + " Set [SMSPrice] = @SMSPrice,[SMSPriceDsc] = @SMSPriceDsc,[NoOfTexts] = @NoOfTexts,[Price] = @Price,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SMSPrice]= @SMSPrice", db.Connection, sqlTran)
                            sqlCmdUpdate.CommandType = CommandType.Text

                            Using sqlCmdInsert As New SqliteCommand("Insert into " + tblName + "([SMSPrice],[SMSPriceDsc],[NoOfTexts],[Price],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SMSPrice,@SMSPriceDsc,@NoOfTexts,@Price,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, sqlTran)
                                sqlCmdInsert.CommandType = CommandType.Text

                                For Each syncSMSPrice In SMSPriceModels
                                    ' Reset for each model so one model's match cannot turn the
                                    ' next model's insert into an update.
                                    Dim UpdateRecord As Boolean = False

                                    sqlCmdSelect.Parameters.Clear()
                                    ' The key is bound as Guid text, the same form ReadLookup
                                    ' parses back.
                                    sqlCmdSelect.Parameters.AddWithValue("@SMSPrice", syncSMSPrice.SMSPrice.ToString)

                                    Try
                                        Using sdr As SqliteDataReader = Await sqlCmdSelect.ExecuteReaderAsync
                                            ' Any returned row means the key already exists
                                            ' locally.
                                            While sdr.Read
                                                UpdateRecord = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        ReplyContext.Success = False
                                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdSelect)
                                        Return ReplyContext
                                    End Try

                                    If UpdateRecord = True Then
                                        ' The update leaves RecordDeleted as it is, so a
                                        ' soft-deleted row stays hidden from lookups after being
                                        ' refreshed.
                                        sqlCmdUpdate.Parameters.Clear()
                                        sqlCmdUpdate.Parameters.AddWithValue("@SMSPrice", syncSMSPrice.SMSPrice.ToString)
                                        sqlCmdUpdate.Parameters.AddWithValue("@SMSPriceDsc", syncSMSPrice.SMSPriceDsc)
                                        sqlCmdUpdate.Parameters.AddWithValue("@NoOfTexts", syncSMSPrice.NoOfTexts)
                                        sqlCmdUpdate.Parameters.AddWithValue("@Price", syncSMSPrice.Price)
                                        sqlCmdUpdate.Parameters.AddWithValue("@Archive", syncSMSPrice.Archive)

                                        ' True treats the row as matching the server, so no
                                        ' pending local change is recorded; False records the
                                        ' write as a local edit.
                                        If RecordInSync = True Then
                                            sqlCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            sqlCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            sqlCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            sqlCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", syncSMSPrice.LastSyncDateTime))
                                        End If

                                        Try
                                            Await sqlCmdUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ReplyContext.Success = False
                                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdUpdate)
                                            Return ReplyContext
                                        End Try
                                    Else
                                        ' New rows are inserted with RecordDeleted fixed at 0 by
                                        ' the statement itself.
                                        sqlCmdInsert.Parameters.Clear()
                                        sqlCmdInsert.Parameters.AddWithValue("@SMSPrice", syncSMSPrice.SMSPrice.ToString)
                                        sqlCmdInsert.Parameters.AddWithValue("@SMSPriceDsc", syncSMSPrice.SMSPriceDsc)
                                        sqlCmdInsert.Parameters.AddWithValue("@NoOfTexts", syncSMSPrice.NoOfTexts)
                                        sqlCmdInsert.Parameters.AddWithValue("@Price", syncSMSPrice.Price)
                                        sqlCmdInsert.Parameters.AddWithValue("@Archive", syncSMSPrice.Archive)

                                        If RecordInSync = True Then
                                            sqlCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            sqlCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                        Else
                                            sqlCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            sqlCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", syncSMSPrice.LastSyncDateTime))
                                        End If

                                        Try
                                            Await sqlCmdInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ReplyContext.Success = False
                                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdInsert)
                                            ' An insert failure returns before the Commit below, as the outer catch
                                            ' does, so the rows written before it are rolled back.
                                            Return ReplyContext
                                        End Try
                                    End If

                                Next
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    ' This catch handles failures outside the per-command handlers, such as
                    ' building the commands, and reports the connection string because no single
                    ' command is to blame.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " + db.Connection.ConnectionString
                    Return ReplyContext
                End Try

                ' An empty model list reaches this commit with no writes and returns the reply
                ' context unchanged.
                sqlTran.Commit()
            End Using
        End Using

        Return ReplyContext

    End Function


    ''' <summary>
    ''' RecordInSync True removes the row outright; False sets RecordDeleted to 1, which keeps the
    ''' row in the table but hides it from SMSPriceLookupAsync, whose query requires RecordDeleted =
    ''' 0.
    ''' </summary>
    Public Async Function DeleteSMSPriceToSyncAsync(RecordInSync As Boolean, SMSPrice As Guid) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext

        Dim tblName = "tblSMSPrice"
        If Me.UseMasterDatabase = True Then
            tblName += "Master"
        End If

        Using db As New DatabaseConnection
            Using sqlTran As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' Both branches use the same key binding and error capture and differ only in the
                ' statement.
                If RecordInSync = True Then
                    Using sqlCmd = New SqliteCommand("Delete from " + tblName + " where [SMSPrice] = @SMSPrice", db.Connection, sqlTran)
                        sqlCmd.CommandType = CommandType.Text
                        sqlCmd.Parameters.AddWithValue("@SMSPrice", SMSPrice.ToString)
                        Try
                            Await sqlCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                Else
                    Using sqlCmd = New SqliteCommand("Update " + tblName + " Set RecordDeleted = 1 where [SMSPrice] = @SMSPrice", db.Connection, sqlTran)
                        sqlCmd.CommandType = CommandType.Text
                        sqlCmd.Parameters.AddWithValue("@SMSPrice", SMSPrice.ToString)
                        Try
                            Await sqlCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                End If

                ' The commit follows either branch, whether or not the statement raised an error.
                sqlTran.Commit()
            End Using
        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Same hard-or-soft delete choice as DeleteSMSPriceToSyncAsync, applied to many keys in one
    ''' statement through an IN list.
    ''' </summary>
    Public Async Function DeleteSMSPriceListToSyncAsync(RecordInSync As Boolean, syncSMSPriceGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext

        Dim tblName = "tblSMSPrice"
        If Me.UseMasterDatabase = True Then
            tblName += "Master"
        End If

        Dim SMSPriceList = ""
        For Each SMSPrice In syncSMSPriceGuids
            ' A comma goes only between items, so two keys become two single-quoted Guid strings
            ' joined by one comma.
            If SMSPriceList <> "" Then SMSPriceList += ","
            ' Guid.ToString gives only hex digits and hyphens, so the quoted values need no
            ' escaping.
            SMSPriceList += "'" + SMSPrice.ToString + "'"
        Next

        Using db As New DatabaseConnection
            Using sqlTran As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using sqlCmd = New SqliteCommand("Delete from " + tblName + " where [SMSPrice] In (" + SMSPriceList + ")", db.Connection, sqlTran)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            Await sqlCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                Else
                    Using sqlCmd = New SqliteCommand("Update " + tblName + " Set RecordDeleted = 1 where [SMSPrice] In (" + SMSPriceList + ")", db.Connection, sqlTran)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            Await sqlCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try
                    End Using
                End If

                sqlTran.Commit()
            End Using
        End Using

        Return ReplyContext


    End Function


    ''' <summary>
    ''' Predicate is raw SQL text placed in the WHERE clause; soft-deleted rows are always excluded,
    ''' and the sort defaults to the description when GetLookupListSortOrder returns an empty
    ''' string.
    ''' </summary>
    Public Async Function SMSPriceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSMSPriceModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKSMSPriceModel)
        Dim importList = New List(Of LKSMSPriceModel)

        Dim sql As String
        Dim tblName = "tblSMSPrice"
        If Me.UseMasterDatabase = True Then
            tblName += "Master"
        End If
        sql = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder
        If SortOrder = "" Then
            SortOrder = "order by " + tblName + ".SMSPriceDsc"
        End If
        ' This overwrites the empty string assigned above with the base select.
        sql = Me.LookupSQL

        ' With no predicate and the default sort, the result is "Select * from tblSMSPrice where
        ' tblSMSPrice.RecordDeleted = 0 order by tblSMSPrice.SMSPriceDsc".
        If Predicate = "" Then
            sql = sql + " where " + tblName + ".RecordDeleted = 0 " + SortOrder
        Else
            ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
            ' filter, so "A or B" becomes "where (A or B) and ... RecordDeleted = 0".
            sql = sql + " where (" + Predicate + ") and " + tblName + ".RecordDeleted = 0 " + SortOrder
        End If

        Using db As New DatabaseConnection
            Using sqlCmd As New SqliteCommand(sql, db.Connection)
                Try
                    sqlCmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                        While sdr.Read
                            importList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is assigned only after every row has been read, so a failure
                    ' partway leaves it unset.
                    ReplyContext.ModelList = importList
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                End Try
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Looks up one row by running the list lookup with a key predicate qualified by the table
    ''' name; the reply holds the first match, or Nothing when no row matches or the row is
    ''' soft-deleted.
    ''' </summary>
    Public Async Function SMSPriceLookupItemAsync(SMSPrice As Guid) As Task(Of ServerLKModelReplyContext(Of LKSMSPriceModel))
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKSMSPriceModel)
        Dim TargetTable = "tblSMSPrice"
        If Me.UseMasterDatabase Then TargetTable += "Master"
        ' The Guid is formatted in its default hyphenated form, matching how keys are written by
        ' the sync methods.
        Dim lkServerReplyContext = Await Me.SMSPriceLookupAsync(String.Format(TargetTable + ".SMSPrice = '{0}'", SMSPrice))

        If lkServerReplyContext.Success Then
            ReplyContext.Model = Linq.Enumerable.FirstOrDefault(lkServerReplyContext.ModelList)
        Else
            ' A failed list lookup passes its error context on with an empty extra message.
            ReplyContext.SetError(lkServerReplyContext.ErrorContext, "")
        End If
        Return ReplyContext
    End Function

End Class
