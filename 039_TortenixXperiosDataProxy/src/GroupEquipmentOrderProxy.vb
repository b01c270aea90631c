' Keeps a local SQLite copy of group equipment order records in step with a remote service, and
' reads them back. ValidateLocalTable is meant to run when the connection starts: it rebuilds the
' table when its stored version or existence does not match. After that, the sync methods upsert
' or delete rows and stamp either ModifiedDateTime or LastSyncDateTime. The lookup methods all
' build a filter and pass it to GroupEquipmentOrderLookupAsync, which reads rows through
' ReadLookup. The remaining Get and Update methods forward requests to the inherited remote
' helpers. Each local call opens and disposes its own DatabaseConnection, and every method picks
' the table from UseMasterDatabase.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class GroupEquipmentOrderProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no properties, so the API key, the master-database flag and the service flag keep
    ''' whatever the base class starts them with.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Used when an API key is available; here UseUnauthorisedAPIService defaults to True, unlike
    ''' the Boolean-only overload below, where it defaults to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey at its base value, so the remote methods run with whatever key the base class
    ''' holds; New(True) picks this overload because the argument is Boolean.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' This function should be called when the database connection is initiated
    ''' to validate that data can persist
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As ServerObjectReplyContext(Of Boolean)

        ' Starts as success with True, and stays True unless the table is rebuilt below, so True
        ' means the existing table and its data were kept.
        Dim ReturnVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' Every method derives the table name this way: UseMasterDatabase turns
        ' "tblGroupEquipmentOrder" into "tblGroupEquipmentOrderMaster", so master and non-master
        ' rows never share a table.
        Dim TableName As String = "tblGroupEquipmentOrder"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim existingTableVersionNo As ServerObjectReplyContext(Of Integer)
        ' Structure version the create SQL below corresponds to; raising it forces every existing
        ' local table to be dropped and recreated on the next validation.
        Dim updatedTableVersionNo As Integer = 2

        Dim existingTableExists As ServerObjectReplyContext(Of Boolean)

        'This method checks that the models data structure matches the table..

        Using DBConnection As New DatabaseConnection
            ' Reads the version number recorded for this table name; if the read fails, validation
            ' stops before the table is touched.
            existingTableVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName, DBConnection.Connection)

            If Not existingTableVersionNo.Success Then
                ' Carries the failure over into a Boolean reply whose value is False, because the
                ' version reply is typed as Integer and cannot be returned directly.
                ReturnVal = existingTableVersionNo.AsServerObjectReplyContext(False)
                rc = ReturnVal
                Return rc
            End If

            ' The existence check is separate from the version check, because a version can be
            ' recorded while the table itself is missing.
            existingTableExists = LocalDatabase.TableExists(TableName, DBConnection.Connection)

            If Not existingTableExists.Success Then
                rc = existingTableExists
                Return rc
            End If

            ' Rebuilds when either test fails: a stored version of 1 against the target 2, or a
            ' version of 2 with no table, both lead to drop-and-create, while version 2 with an
            ' existing table skips the whole block.
            If existingTableVersionNo.ReplyObject <> updatedTableVersionNo OrElse Not existingTableExists.ReplyObject Then
                Dim rs As ServerReplyContext

                ' Drops only an existing table, because dropping a missing one would fail and
                ' abort the rebuild.
                If existingTableExists.ReplyObject Then
                    rs = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBConnection.Connection)

                    If Not rs.Success Then
                        ReturnVal.Success = False
                        ReturnVal.ErrorContext = rs.ErrorContext
                        rc = ReturnVal
                        Return rc
                    End If
                End If

                ' The create statements come from the model for the same master or non-master
                ' choice, so the created table name matches TableName; they run in list order and
                ' the first failing statement ends validation with its error.
                Dim SQLList As List(Of String) = Models.GroupEquipmentOrderModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each SQL As String In SQLList
                    rs = LocalDatabase.ExecuteLocalSQL(SQL, DBConnection.Connection)

                    If Not rs.Success Then
                        ReturnVal.Success = False
                        ReturnVal.ErrorContext = rs.ErrorContext
                        rc = ReturnVal
                        Return rc
                    End If
                Next

                ReturnVal.ReplyObject = False 'as the table sync no has changed due to the change in structure
            End If

        End Using

        rc = ReturnVal
        Return rc
    End Function

    ''' <summary>
    ''' Builds one lookup model from the current reader row; the four Guid columns go through
    ''' Guid.Parse, so a stored value that is not a valid Guid throws here, while InvoiceTransID
    ''' alone goes through the nullable helper and may be empty.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKGroupEquipmentOrderModel
        Dim model As New LKGroupEquipmentOrderModel With
                    {.GroupEquipmentOrder = Guid.Parse(sdr("GroupEquipmentOrder")), .GroupMemberID = Guid.Parse(sdr("GroupMemberID")), .GroupEquipment = Guid.Parse(sdr("GroupEquipment")), .OrderDate = sdr("OrderDate"), .Size = sdr("Size"), .Qty = sdr("Qty"), .GoodsValue = sdr("GoodsValue"), .VATCode = Guid.Parse(sdr("VATCode")), .InvoiceTransID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
                        }

        Return model
    End Function

    ''' <summary>
    ''' Returns an unfiltered select of every column; GroupEquipmentOrderLookupAsync appends its own
    ''' where and order clauses to it, so this string has to stay free of either.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblGroupEquipmentOrder"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim SQL As String = "Select * from " & TableName & ""

        Return SQL
    End Function

    Async Function UpdateGroupEquipmentOrderModelListAsync(GroupEquipmentOrderModels As List(Of GroupEquipmentOrderModel)) As Task(Of ServerReplyContext)
        ' An empty input list returns a fresh reply without calling the service at all.
        If GroupEquipmentOrderModels.Count > 0 Then
            ' Sends only models flagged as added, modified or deleted; a non-empty list with no
            ' such models still makes the call, with an empty list.
            Dim sendModels As List(Of GroupEquipmentOrderModel) = GroupEquipmentOrderModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted).ToList
            Dim rc As ServerReplyContext = Await UpdateModelListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", sendModels)
            ' Change flags are cleared only after the service reports success, so on failure the
            ' models stay flagged and can be sent again later.
            If rc.Success Then
                For Each gm As GroupEquipmentOrderModel In sendModels
                    gm.AcceptAllChanges()
                Next
            End If
            Return rc
        Else
            Return New ServerReplyContext
        End If
    End Function


    Async Function GetGroupEquipmentOrderToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GroupEquipmentOrderModel))
        ' Passes paging and filter values unchanged to the base sync fetch; ConfigureAwait(False)
        ' lets the continuation run without returning to the caller's context.
        Return Await GetToSyncAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Async Function UpdateGroupEquipmentOrderToSyncAsync(RecordInSync As Boolean, GroupEquipmentOrderModel As GroupEquipmentOrderModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so single and batch writes share the same
        ' upsert and transaction code.
        Return Await UpdateGroupEquipmentOrderListToSyncAsync(RecordInSync, New List(Of GroupEquipmentOrderModel) From {GroupEquipmentOrderModel})
    End Function

    Async Function UpdateGroupEquipmentOrderListToSyncAsync(RecordInSync As Boolean, GroupEquipmentOrderModels As List(Of GroupEquipmentOrderModel)) As Task(Of ServerReplyContext)

        'To prevent threading locks, the database connection is now disposed of and reopened for each operation

        Dim ReturnValue As New ServerReplyContext

        ' Same master or non-master table selection as the other local methods.
        Dim TableName As String = "tblGroupEquipmentOrder"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using DBConnection As New DatabaseConnection
            ' Microsoft.Data.Sqlite's Boolean overload of BeginTransaction starts a deferred
            ' transaction, and all three commands below are bound to it so the whole batch commits
            ' together.
            Dim tran As Microsoft.Data.Sqlite.SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
            Using tran

                '//first check if record is on the database
                Dim scmdGetObject As New Microsoft.Data.Sqlite.SqliteCommand("Select [GroupEquipmentOrder] from " & TableName & " where GroupEquipmentOrder = @GroupEquipmentOrder", DBConnection.Connection, tran)
                ' The three commands are prepared once and reused for every model; each use clears
                ' and refills their parameters, because adding the same names again would
                ' duplicate them.
                scmdGetObject.CommandType = CommandType.Text

                '//then prepare the select command for updating...
                Dim scmdUpdateObject As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [GroupEquipmentOrder] = @GroupEquipmentOrder,[GroupMemberID] = @GroupMemberID,[GroupEquipment] = @GroupEquipment,[OrderDate] = @OrderDate,[Size] = @Size,[Qty] = @Qty,[GoodsValue] = @GoodsValue,[VATCode] = @VATCode,[InvoiceTransID] = @InvoiceTransID,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " & " [GroupEquipmentOrder]= @GroupEquipmentOrder", DBConnection.Connection, tran)
                ' The key column is set to its own value, so an update never moves a row to a
                ' different key, and RecordDeleted is left as it was.
                scmdUpdateObject.CommandType = CommandType.Text

                '//then prepare the insert command
                Dim scmdInsertObject As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "(" & "[GroupEquipmentOrder]" & "," & "[GroupMemberID]" & "," & "[GroupEquipment]" & "," & "[OrderDate]" & "," & "[Size]" & "," & "[Qty]" & "," & "[GoodsValue]" & "," & "[VATCode]" & "," & "[InvoiceTransID]" & "," & "[ModifiedDateTime]" & "," & "[LastSyncDateTime]" & "," & "[RecordDeleted]" & ") " & "values (" & "@GroupEquipmentOrder" & "," & "@GroupMemberID" & "," & "@GroupEquipment" & "," & "@OrderDate" & "," & "@Size" & "," & "@Qty" & "," & "@GoodsValue" & "," & "@VATCode" & "," & "@InvoiceTransID" & "," & "@ModifiedDateTime" & "," & "@LastSyncDateTime" & "," & "0" & ")", DBConnection.Connection, tran)
                ' The insert writes RecordDeleted as a literal 0, so every newly inserted row
                ' starts out visible to the lookups.
                scmdInsertObject.CommandType = CommandType.Text

                Try
                    For Each cls As GroupEquipmentOrderModel In GroupEquipmentOrderModels
                        Dim ObjectExisted As Boolean = False
                        Dim ObjectFound As Boolean = False

                        scmdGetObject.Parameters.Clear()
                        ' Guids are stored and compared as their string form, so the parameter is
                        ' the ToString value rather than the Guid itself.
                        scmdGetObject.Parameters.AddWithValue("@GroupEquipmentOrder", cls.GroupEquipmentOrder.ToString)

                        Try
                            ' Any row returned marks the record as present; the loop only drains
                            ' the reader, and the value of the key it reads is never used.
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await scmdGetObject.ExecuteReaderAsync()
                                While sdr.Read()
                                    ObjectFound = True
                                End While
                            End Using
                            ObjectExisted = ObjectFound
                        Catch ex As Exception
                            ReturnValue.Success = False
                            ' An error in the existence check returns at once, before anything
                            ' else runs for this model, and the command text is attached to help
                            ' diagnosis.
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdGetObject)
                            Return ReturnValue
                        End Try

                        If ObjectExisted Then
                            'update the object..
                            scmdUpdateObject.Parameters.Clear()
                            scmdUpdateObject.Parameters.AddWithValue("@GroupEquipmentOrder", cls.GroupEquipmentOrder.ToString)
                            scmdUpdateObject.Parameters.AddWithValue("@GroupMemberID", cls.GroupMemberID.ToString)
                            scmdUpdateObject.Parameters.AddWithValue("@GroupEquipment", cls.GroupEquipment.ToString)
                            ' OrderDate is converted to local time and written as text in
                            ' year-month-day hour:minute:second.millisecond form, the same layout
                            ' used for the other timestamps below.
                            scmdUpdateObject.Parameters.AddWithValue("@OrderDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", cls.OrderDate.ToLocalTime))
                            scmdUpdateObject.Parameters.AddWithValue("@Size", cls.Size)
                            scmdUpdateObject.Parameters.AddWithValue("@Qty", cls.Qty)
                            scmdUpdateObject.Parameters.AddWithValue("@GoodsValue", cls.GoodsValue)
                            scmdUpdateObject.Parameters.AddWithValue("@VATCode", cls.VATCode.ToString)
                            ' The nullable helper lets an empty InvoiceTransID be stored as a
                            ' database null rather than as a Guid string.
                            scmdUpdateObject.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(cls.InvoiceTransID, "Guid"))
                            'ModifiedDateTime and LastSyncDateTime
                            If RecordInSync Then
                                'Update LastSyncDateTime, but not ModifiedDateTime
                                scmdUpdateObject.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' A record arriving from sync clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with the current local time.
                                scmdUpdateObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                'Update ModifiedDateTime, but not LastSyncDateTime
                                scmdUpdateObject.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                ' A local edit stamps ModifiedDateTime with the current time and
                                ' keeps the model's own LastSyncDateTime, so the row keeps its
                                ' last sync time.
                                scmdUpdateObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", cls.LastSyncDateTime))
                            End If

                            ' Update and insert run inside the same transaction, so nothing
                            ' written earlier in the batch is saved until the commit after the
                            ' loop.
                            Await scmdUpdateObject.ExecuteNonQueryAsync()
                        Else
                            'insert the object..
                            scmdInsertObject.Parameters.Clear()
                            scmdInsertObject.Parameters.AddWithValue("@GroupEquipmentOrder", cls.GroupEquipmentOrder.ToString)
                            scmdInsertObject.Parameters.AddWithValue("@GroupMemberID", cls.GroupMemberID.ToString)
                            scmdInsertObject.Parameters.AddWithValue("@GroupEquipment", cls.GroupEquipment.ToString)
                            ' The insert branch fills its parameters with the same values and the
                            ' same timestamp rules as the update branch, so a row ends up the same
                            ' whether it was updated or inserted.
                            scmdInsertObject.Parameters.AddWithValue("@OrderDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", cls.OrderDate.ToLocalTime))
                            scmdInsertObject.Parameters.AddWithValue("@Size", cls.Size)
                            scmdInsertObject.Parameters.AddWithValue("@Qty", cls.Qty)
                            scmdInsertObject.Parameters.AddWithValue("@GoodsValue", cls.GoodsValue)
                            scmdInsertObject.Parameters.AddWithValue("@VATCode", cls.VATCode.ToString)
                            scmdInsertObject.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(cls.InvoiceTransID, "Guid"))
                            'ModifiedDateTime and LastSyncDateTime
                            If RecordInSync Then
                                'Update LastSyncDateTime, but not ModifiedDateTime
                                scmdInsertObject.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                scmdInsertObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                'Update ModifiedDateTime, but not LastSyncDateTime
                                scmdInsertObject.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                scmdInsertObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", cls.LastSyncDateTime))
                            End If

                            Await scmdInsertObject.ExecuteNonQueryAsync()
                        End If
                    Next
                Catch ex As Exception
                    ReturnValue.Success = False
                    ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdUpdateObject)
                    ' Returning here disposes the transaction without a commit, so the batch is rolled back.
                    Return ReturnValue
                End Try

                ' Reached only when every model in the list was written; an empty list skips the
                ' loop and commits an empty transaction with a successful reply.
                tran.Commit()
            End Using
        End Using
        Return ReturnValue
    End Function

    ''' <summary>
    ''' RecordInSync chooses between removing the row physically and marking it deleted with
    ''' RecordDeleted = 1 so it remains for a later sync.
    ''' </summary>
    Async Function DeleteGroupEquipmentOrderToSyncAsync(RecordInSync As Boolean, GroupEquipmentOrder As Guid) As Task(Of ServerReplyContext)
        'To prevent threading locks, the database connection is now disposed of and reopened for each operation

        Dim ReturnValue As New ServerReplyContext

        Dim TableName As String = "tblGroupEquipmentOrder"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using DBConnection As New DatabaseConnection

            '//then prepare the update command
            Dim tran As Microsoft.Data.Sqlite.SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
            Using tran

                ' A record already in sync is removed outright, since no pending change has to be
                ' kept for it.
                If RecordInSync Then
                    Dim scmdDeleteObject As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [GroupEquipmentOrder] = @GroupEquipmentOrder", DBConnection.Connection, tran)

                    Using scmdDeleteObject
                        scmdDeleteObject.CommandType = CommandType.Text

                        Try
                            ' The key is bound as its string form, matching how the upsert stores
                            ' it.
                            scmdDeleteObject.Parameters.AddWithValue("@GroupEquipmentOrder", GroupEquipmentOrder.ToString)

                            Await scmdDeleteObject.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdDeleteObject)
                        End Try
                    End Using
                Else
                    ' Sets only the flag and leaves the timestamps alone; the lookups filter on
                    ' RecordDeleted = 0, so the row disappears from them right away.
                    Dim scmdUpdateObject As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEquipmentOrder] = @GroupEquipmentOrder", DBConnection.Connection, tran)

                    Using scmdUpdateObject
                        scmdUpdateObject.CommandType = CommandType.Text

                        Try
                            scmdUpdateObject.Parameters.AddWithValue("@GroupEquipmentOrder", GroupEquipmentOrder.ToString)

                            Await scmdUpdateObject.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdUpdateObject)
                        End Try

                    End Using
                End If

                ' The commit runs after either branch; any exception from the command is recorded
                ' in the reply returned below.
                tran.Commit()
            End Using
        End Using
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Batch form of the single delete, using one IN clause instead of one command per Guid.
    ''' </summary>
    Async Function DeleteGroupEquipmentOrderListToSyncAsync(RecordInSync As Boolean, syncGroupEquipmentOrderGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        'To prevent threading locks, the database connection is now disposed of and reopened for each operation

        Dim ReturnValue As New ServerReplyContext

        Dim TableName As String = "tblGroupEquipmentOrder"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' Builds a comma-separated list of quoted Guid strings; two Guids a and b give 'a','b',
        ' which the IN clauses below use.
        Dim guidList As String = ""
        For Each GroupEquipmentOrder As Guid In syncGroupEquipmentOrderGuids
            If guidList <> "" Then
                guidList = guidList & ","
            End If
            guidList = guidList & "'" & GroupEquipmentOrder.ToString & "'"
        Next


        Using DBConnection As New DatabaseConnection

            '//then prepare the update command
            Dim tran As Microsoft.Data.Sqlite.SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
            Using tran

                ' The same choice between physical removal and the RecordDeleted flag as in the
                ' single delete, applied to every listed record in one statement.
                If RecordInSync Then
                    Dim scmdDeleteObject As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [GroupEquipmentOrder] In (" & guidList & ")", DBConnection.Connection, tran)

                    Using scmdDeleteObject
                        scmdDeleteObject.CommandType = CommandType.Text

                        Try
                            Await scmdDeleteObject.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdDeleteObject)
                        End Try
                    End Using
                Else
                    Dim scmdUpdateObject As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupEquipmentOrder] In (" & guidList & ")", DBConnection.Connection, tran)

                    Using scmdUpdateObject
                        scmdUpdateObject.CommandType = CommandType.Text

                        Try
                            Await scmdUpdateObject.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReturnValue.Success = False
                            ReturnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReturnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdUpdateObject)
                        End Try
                    End Using

                End If
                ' One commit covers the whole list, since each branch runs a single statement.
                tran.Commit()
            End Using
        End Using
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Central lookup: every lookup wrapper below passes a filter here; an empty filter returns all
    ''' rows that are not marked deleted.
    ''' </summary>
    Async Function GroupEquipmentOrderLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim rt As New ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel)
        Dim LookupList As New List(Of LKGroupEquipmentOrderModel)

        Dim TableName As String = "tblGroupEquipmentOrder"
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim SQL As String = ""

        ' The sort order comes from the base class, and when that is empty, rows are ordered by
        ' GroupMemberID.
        Dim ListSortOrder As String = GetLookupListSortOrder()
        If ListSortOrder = "" Then
            ListSortOrder = "order by " & TableName & ".GroupMemberID"
        End If

        SQL = LookupSQL()

        If Predicate = "" Then
            ' Appends the deleted filter and the sort, producing for example: Select * from
            ' tblGroupEquipmentOrder where tblGroupEquipmentOrder.RecordDeleted = 0 order by
            ' tblGroupEquipmentOrder.GroupMemberID.
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & ListSortOrder
        Else
            ' The caller's filter is bracketed so an OR inside it cannot escape the RecordDeleted
            ' = 0 condition.
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ListSortOrder
        End If

        Using DBConnection As New DatabaseConnection
            Using scmdGetObject As New Microsoft.Data.Sqlite.SqliteCommand(SQL, DBConnection.Connection)
                Try
                    scmdGetObject.CommandType = CommandType.Text

                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await scmdGetObject.ExecuteReaderAsync()
                        While sdr.Read()
                            ' Each row is mapped through ReadLookup, so a parse failure there ends
                            ' up in the catch below and fails the whole lookup.
                            LookupList.Add(GroupEquipmentOrderProxy.ReadLookup(sdr))
                        End While
                    End Using

                    ' The list is attached only after every row has been read, so a failed read
                    ' never returns a partial list.
                    rt.ModelList = LookupList
                    Return rt
                Catch ex As Exception
                    rt.Success = False
                    rt.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rt.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(scmdGetObject)
                    Return rt
                End Try
            End Using
        End Using
    End Function


    Async Function GroupEquipmentOrderLookupItemAsync(GroupEquipmentOrder As Guid) As Task(Of ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel))
        Dim rto As New ServerLKModelReplyContext(Of LKGroupEquipmentOrderModel)
        Dim TableName As String = If(Me.UseMasterDatabase, "tblGroupEquipmentOrderMaster", "tblGroupEquipmentOrder")

        ' The Guid is formatted in its default hyphenated form inside quotes, which matches the
        ' string form the upsert stores.
        Dim rtl As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel) = Await GroupEquipmentOrderLookupAsync(String.Format(TableName & ".GroupEquipmentOrder = '{0}'", GroupEquipmentOrder))

        If rtl.Success Then
            ' FirstOrDefault yields Nothing when no row matches or the row is marked deleted, and
            ' the reply still counts as a success.
            rto.Model = rtl.ModelList.FirstOrDefault
        Else
            ' A failed list lookup is turned into an error on the single-item reply, with its
            ' error context carried over.
            rto.SetError(rtl.ErrorContext, "")
        End If

        Return rto
    End Function

    Async Function GroupEquipmentOrderLookupByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim rt As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblGroupEquipmentOrderMaster", "tblGroupEquipmentOrder")
        ' Filters on the invoice transaction column; rows whose InvoiceTransID is null never match
        ' a Guid string.
        rt = Await GroupEquipmentOrderLookupAsync(String.Format("{0}.InvoiceTransID = '{1}'", TableName, InvoiceTransID))

        Return rt
    End Function

    Async Function GroupEquipmentOrderLookupByGroupEquipmentAsync(GroupEquipment As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim rt As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblGroupEquipmentOrderMaster", "tblGroupEquipmentOrder")
        ' Returns every order for one equipment item, sorted as in the central lookup.
        rt = Await GroupEquipmentOrderLookupAsync(String.Format("{0}.GroupEquipment = '{1}'", TableName, GroupEquipment))

        Return rt
    End Function

    Async Function GroupEquipmentOrderLookupByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim rt As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblGroupEquipmentOrderMaster", "tblGroupEquipmentOrder")
        ' Returns every order for one group member.
        rt = Await GroupEquipmentOrderLookupAsync(String.Format("{0}.GroupMemberID = '{1}'", TableName, GroupMemberID))

        Return rt
    End Function

    Async Function GroupEquipmentOrderLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel))
        Dim rt As ServerLKModelListReplyContext(Of LKGroupEquipmentOrderModel)

        Dim TableName As String = If(Me.UseMasterDatabase, "tblGroupEquipmentOrderMaster", "tblGroupEquipmentOrder")
        ' Returns every order that uses the given VAT code.
        rt = Await GroupEquipmentOrderLookupAsync(String.Format("{0}.VATCode = '{1}'", TableName, VATCode))

        Return rt
    End Function

    Async Function GetGroupEquipmentOrderModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        ' Builds the query string sent to the service; the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim rv As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        ' Unlike the local lookups, this and the following Get methods query the remote service
        ' through the base helpers and never touch the SQLite table.
        Dim rt As ServerModelListReplyContext(Of GroupEquipmentOrderModel) = Await GetModelListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderModelList", rv).ConfigureAwait(False)

        Return rt
    End Function

    Async Function GetGroupEquipmentOrderModelAsync(GroupEquipmentOrder As Guid) As Task(Of ServerModelReplyContext(Of GroupEquipmentOrderModel))
        Dim rt As ServerModelReplyContext(Of GroupEquipmentOrderModel)
        ' Sends the key as GroupEquipmentOrder=<guid> to the base endpoint, without a method path.
        Dim rv As String = String.Format("GroupEquipmentOrder={0}", GroupEquipmentOrder)

        rt = Await GetModelAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", rv).ConfigureAwait(False)

        Return rt
    End Function

    Async Function GetGroupEquipmentOrderModelListByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim rt As ServerModelListReplyContext(Of GroupEquipmentOrderModel)
        Dim rv As String = String.Format("InvoiceTransID={0}", InvoiceTransID)

        ' Each of these filtered list calls names its own endpoint path and sends a single
        ' key=value pair in the query string.
        rt = Await GetModelListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderModelListByInvoiceTransID", rv).ConfigureAwait(False)

        Return rt
    End Function

    Async Function GetGroupEquipmentOrderModelListByGroupEquipmentAsync(GroupEquipment As Guid) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim rt As ServerModelListReplyContext(Of GroupEquipmentOrderModel)
        Dim rv As String = String.Format("GroupEquipment={0}", GroupEquipment)

        ' Fetches remote models for one equipment Guid.
        rt = Await GetModelListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderModelListByGroupEquipment", rv).ConfigureAwait(False)

        Return rt
    End Function

    Async Function GetGroupEquipmentOrderModelListByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim rt As ServerModelListReplyContext(Of GroupEquipmentOrderModel)
        Dim rv As String = String.Format("GroupMemberID={0}", GroupMemberID)

        ' Fetches remote models for one group member Guid.
        rt = Await GetModelListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderModelListByGroupMemberID", rv).ConfigureAwait(False)

        Return rt
    End Function

    Async Function GetGroupEquipmentOrderModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of GroupEquipmentOrderModel))
        Dim rt As ServerModelListReplyContext(Of GroupEquipmentOrderModel)
        Dim rv As String = String.Format("VATCode={0}", VATCode)

        ' Fetches remote models for one VAT code Guid.
        rt = Await GetModelListAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder/GetGroupEquipmentOrderModelListByVATCode", rv).ConfigureAwait(False)

        Return rt
    End Function

    Async Function UpdateGroupEquipmentOrderModelAsync(GroupEquipmentOrderModel As GroupEquipmentOrderModel) As Task(Of ServerReplyContext)
        ' Single-model form of the list update; it sends the model even when it carries no change
        ' flags, because there is no filter here.
        Dim rc As ServerReplyContext = Await UpdateModelAsync(Of GroupEquipmentOrderModel)("GroupEquipmentOrder", GroupEquipmentOrderModel).ConfigureAwait(False)
        If rc.Success Then
            ' Flags are cleared only after success, matching the list update, so a failed send
            ' leaves the model marked as changed.
            GroupEquipmentOrderModel.AcceptAllChanges()
        End If
        Return rc
    End Function


End Class
