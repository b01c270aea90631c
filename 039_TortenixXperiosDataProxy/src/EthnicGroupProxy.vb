Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums

''' <summary>
''' This class reads and writes ethnic group records in the local SQLite table, tblEthnicGroup, or
''' tblEthnicGroupMaster when UseMasterDatabase is set. It also calls the central API through the
''' base proxy.
''' </summary>
Public Class EthnicGroupProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' This leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at the base class
    ''' values.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, unlike the Boolean-only overload.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is set here, and UseUnauthorisedAPIService defaults to False.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region


#Region "Auto Generated"

#Region "Local Database Functions"
    ''' <summary>
    ''' Checks to see if the local table exists, if not it creates a table, if it does it checks it is the correct structure if not it either modifies it or drops and recreates it.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True and becomes False only when the table is rebuilt.
        Dim srValidate As New ServerObjectReplyContext(Of Boolean)

        srValidate.ReplyObject = True

        'Check to see if table exists
        Dim TableName As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using dc As New DatabaseConnection
            ' This is the schema version this code expects. It must change whenever
            ' EthnicGroupModel.GetCreateSQLite changes, or existing databases keep the old
            ' structure.
            Dim intVersionNo As Integer = 1

            Dim srVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dc.Connection)

            If Not srVersionNo.Success Then
                srValidate = srVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
                Return srValidate
            End If

            Dim srTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dc.Connection)

            If Not srTableExists.Success Then

                Return srTableExists
            End If

            ' A stored version that differs from intVersionNo, or a missing table, rebuilds the
            ' table. Any local rows are lost on drop and come back only by syncing.
            If srVersionNo.ReplyObject <> intVersionNo OrElse Not srTableExists.ReplyObject Then
                'Table or SP is out of date
                'Drop and recreate
                Dim lstCreate As List(Of String)

                ' The drop runs only when the table is present, so a fresh database goes straight
                ' to creation.
                If srTableExists.ReplyObject Then
                    Dim srDropCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, dc.Connection)

                    If Not srDropCreate.Success Then
                        srValidate.Success = False
                        srValidate.ErrorContext = srDropCreate.ErrorContext
                        ' The prepared reply is returned, carrying Success False and the drop's error.
                        Return srValidate
                    End If
                End If

                lstCreate = EthnicGroupModel.GetCreateSQLite(UseMasterDatabase)
                'Run each create statement individually
                For Each s In lstCreate
                    Dim srCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, dc.Connection)

                    If Not srCreate.Success Then
                        srValidate.Success = False
                        srValidate.ErrorContext = srCreate.ErrorContext
                        Return srValidate
                    End If
                Next

                ' False tells the caller the table was just created and holds none of its earlier
                ' rows. True means it was already current.
                srValidate.ReplyObject = False
            End If

        End Using

        Return srValidate
    End Function
#End Region


    ''' <summary>
    '''Read a record from the parameter data reader 
    ''' </summary>
    Shared Function ReadLookup(sdr As SqliteDataReader) As LKEthnicGroupModel
        ' Columns are read by name, so the query must return all six. Guid.Parse throws on text
        ' that is not a valid Guid, and a NULL column arrives as DBNull, which fails the
        ' conversions into these properties.
        Dim mdlEthnicGroup As New LKEthnicGroupModel()

        mdlEthnicGroup.EthnicGroup = System.Guid.Parse(sdr("EthnicGroup"))
        mdlEthnicGroup.EthnicGroupDsc = sdr("EthnicGroupDsc")
        mdlEthnicGroup.Archive = sdr("Archive")
        mdlEthnicGroup.Position = sdr("Position")
        mdlEthnicGroup.CentralCodes = sdr("CentralCodes")
        mdlEthnicGroup.SelfIdentify = sdr("SelfIdentify")

        Return mdlEthnicGroup
    End Function

    ''' <summary>
    ''' Returns base super simple select statement
    ''' </summary>
    Function LookupSQL() As String
        ' Select * returns every column, including RecordDeleted and the sync dates. Callers
        ' append their own where and order by.
        Dim stTable As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            stTable = stTable & "Master"
        End If
        Return "Select * from " & stTable & ""
    End Function

    ''' <summary>
    ''' Update a passed EthnicGroup list where the retrieved from date is &lt; the ModifiedDateTime - Local to sync consolidation db
    ''' </summary>
    ''' <param name="RecordInSync">Should the updated record be marked as in sync?</param>
    ''' <param name="EthnicGroupModels">List of EthnicGroup models Objects</param>
    Public Async Function UpdateEthnicGroupListToSyncAsync(RecordInSync As Boolean, EthnicGroupModels As List(Of EthnicGroupModel)) As Task(Of ServerReplyContext)
        Dim cmdUpdate As SqliteCommand
        Dim cmdInsert As SqliteCommand

        Dim srReply As New ServerReplyContext

        Dim stTable As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            stTable = stTable & "Master"
        End If

        Using dc = New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True asks for a deferred transaction, so no lock is taken
            ' until the first read or write.
            Using SqlTransaction = dc.Connection.BeginTransaction(True)
                'See if the record exists
                Dim cmdExists As New SqliteCommand("Select [EthnicGroup] from " & stTable & " where EthnicGroup = @EthnicGroup", dc.Connection, SqlTransaction)
                cmdExists.CommandType = CommandType.Text

                ' RecordDeleted is not in the Set list, so updating a soft-deleted row leaves it
                ' deleted and still hidden from lookups.
                cmdUpdate = New SqliteCommand("Update " & stTable & " Set [EthnicGroup] = @EthnicGroup,[EthnicGroupDsc] = @EthnicGroupDsc,[Archive] = @Archive,[Position] = @Position,[CentralCodes] = @CentralCodes,[SelfIdentify] = @SelfIdentify,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EthnicGroup]= @EthnicGroup", dc.Connection, SqlTransaction)
                cmdUpdate.CommandType = CommandType.Text

                ' New rows always start with RecordDeleted = 0.
                cmdInsert = New SqliteCommand("Insert into " & stTable & "([EthnicGroup],[EthnicGroupDsc],[Archive],[Position],[CentralCodes],[SelfIdentify],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EthnicGroup,@EthnicGroupDsc,@Archive,@Position,@CentralCodes,@SelfIdentify,@ModifiedDateTime,@LastSyncDateTime,0)", dc.Connection, SqlTransaction)
                cmdInsert.CommandType = CommandType.Text

                Try
                    For Each EthnicGroupModel In EthnicGroupModels
                        Dim RecordExists As Boolean = False

                        'Check to see if the record exists
                        cmdExists.Parameters.Clear()
                        ' Keys are stored and matched as the Guid's default text form: 36
                        ' characters, lowercase hex with hyphens. Every read and write of
                        ' EthnicGroup must use this same form, or an existing row will not be
                        ' found and a duplicate will be inserted.
                        cmdExists.Parameters.AddWithValue("@EthnicGroup", EthnicGroupModel.EthnicGroup.ToString)


                        Try
                            Using sdr = Await cmdExists.ExecuteReaderAsync
                                While sdr.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            srReply.Success = False
                            srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdExists)
                            ' Returning here skips the Commit below, so disposing the transaction
                            ' rolls back every row this call already wrote.
                            Return srReply
                        End Try


                        If RecordExists Then
                            'Do an update
                            cmdUpdate.Parameters.Clear()


                            Try
                                cmdUpdate.Parameters.AddWithValue("@EthnicGroup", EthnicGroupModel.EthnicGroup.ToString)
                                cmdUpdate.Parameters.AddWithValue("@EthnicGroupDsc", EthnicGroupModel.EthnicGroupDsc)
                                cmdUpdate.Parameters.AddWithValue("@Archive", EthnicGroupModel.Archive)
                                cmdUpdate.Parameters.AddWithValue("@Position", EthnicGroupModel.Position)
                                cmdUpdate.Parameters.AddWithValue("@CentralCodes", EthnicGroupModel.CentralCodes)
                                cmdUpdate.Parameters.AddWithValue("@SelfIdentify", EthnicGroupModel.SelfIdentify)

                                ' RecordInSync True clears ModifiedDateTime and stamps
                                ' LastSyncDateTime now, so the row counts as matching the central
                                ' copy. False stamps ModifiedDateTime now and keeps the model's
                                ' LastSyncDateTime. The yyyy-MM-dd HH:mm:ss.fff text is always 23
                                ' characters and sorts in time order as plain text.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{EthnicGroupModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                srReply.Success = False
                                srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                                ' As with the existence check, a failed update returns before
                                ' Commit, and all earlier writes in this call are rolled back.
                                Return srReply
                            End Try

                        Else
                            'Do an insert
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@EthnicGroup", EthnicGroupModel.EthnicGroup.ToString)
                                cmdInsert.Parameters.AddWithValue("@EthnicGroupDsc", EthnicGroupModel.EthnicGroupDsc)
                                cmdInsert.Parameters.AddWithValue("@Archive", EthnicGroupModel.Archive)
                                cmdInsert.Parameters.AddWithValue("@Position", EthnicGroupModel.Position)
                                cmdInsert.Parameters.AddWithValue("@CentralCodes", EthnicGroupModel.CentralCodes)
                                cmdInsert.Parameters.AddWithValue("@SelfIdentify", EthnicGroupModel.SelfIdentify)

                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{EthnicGroupModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                srReply.Success = False
                                srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                                ' A failed insert returns before Commit, and all earlier writes
                                ' in this call are rolled back.
                                Return srReply
                            End Try
                        End If

                    Next
                Catch ex As Exception
                    srReply.Success = False
                    srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ' This catch records the connection string rather than a command.
                    srReply.ErrorContext.AdditionalInformation = "Connection String : " & dc.Connection.ConnectionString
                    Return srReply
                End Try

                ' This is reached only after success. Every failure, including the outer catch,
                ' returns before it, and the transaction rolls back.
                SqlTransaction.Commit()
            End Using
        End Using

        Return srReply
    End Function

    ''' <summary>
    ''' Marks a EthnicGroup record as deleted in the local consolidation DB for syncing to the central API source server
    ''' </summary>
    ''' <param name="EthnicGroup"></param>
    Public Async Function DeleteEthnicGroupToSyncAsync(RecordInSync As Boolean, EthnicGroup As System.Guid) As Task(Of ServerReplyContext)
        ' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, which
        ' hides the row from lookups while keeping it in the table for syncing. A key that matches
        ' no row changes nothing and still returns a successful reply.
        Dim stTable As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            stTable = stTable & "Master"
        End If

        Dim srReply As New ServerReplyContext

        Dim cmdDelete As SqliteCommand
        Dim cmdUpdate As SqliteCommand

        Using dc = New DatabaseConnection
            Using SqlTransaction = dc.Connection.BeginTransaction(True)

                If RecordInSync Then
                    cmdDelete = New SqliteCommand("Delete from " & stTable & " where [EthnicGroup] = @EthnicGroup", dc.Connection, SqlTransaction)

                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            cmdDelete.Parameters.AddWithValue("@EthnicGroup", EthnicGroup.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srReply.Success = False
                            srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    cmdUpdate = New SqliteCommand("Update " & stTable & " Set RecordDeleted = 1 where [EthnicGroup] = @EthnicGroup", dc.Connection, SqlTransaction)

                    Using cmdUpdate
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            cmdUpdate.Parameters.AddWithValue("@EthnicGroup", EthnicGroup.ToString)
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srReply.Success = False
                            srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If

                ' This commits even after a caught error; the error is reported only through
                ' srReply.
                SqlTransaction.Commit()
            End Using
        End Using

        Return srReply
    End Function

    ''' <summary>
    '''  Marks a List of EthnicGroup records as deleted in the local consolidation DB for syncing to the central API source server
    ''' </summary>
    ''' <param name="RecordInSync">REQUIRED - Parameter for removing</param>
    ''' <param name="syncEthnicGroupGuids">REQUIRED - List of key guids to update</param>
    Public Async Function DeleteEthnicGroupListToSyncAsync(RecordInSync As Boolean, syncEthnicGroupGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
        Dim stTable As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            stTable = stTable & "Master"
        End If

        Dim srReply As New ServerReplyContext

        Dim cmdDelete As SqliteCommand
        Dim cmdUpdate As SqliteCommand

        ' Each key is quoted and joined by commas. Two keys give 2 × 38 characters plus one comma,
        ' 77 characters in all. An empty list leaves this blank, which gives "In ()".
        Dim stInValues As String = ""
        For Each EthnicGroupGuid In syncEthnicGroupGuids
            If stInValues <> "" Then stInValues = stInValues & ","
            stInValues = stInValues & "'" & EthnicGroupGuid.ToString & "'"
        Next

        Using dc = New DatabaseConnection
            Using SqlTransaction = dc.Connection.BeginTransaction(True)
                If RecordInSync Then
                    cmdDelete = New SqliteCommand("Delete from " & stTable & " where [EthnicGroup] In (" & stInValues & ")", dc.Connection, SqlTransaction)

                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srReply.Success = False
                            srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    cmdUpdate = New SqliteCommand("Update " & stTable & " Set RecordDeleted = 1 where [EthnicGroup] In (" & stInValues & ")", dc.Connection, SqlTransaction)

                    Using cmdUpdate
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            srReply.Success = False
                            srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If

                ' As in the single-key delete, a failed command is recorded in srReply and the
                ' transaction still commits.
                SqlTransaction.Commit()
            End Using
        End Using

        Return srReply
    End Function

    ''' <summary>
    '''  Gets a list of EthnicGroups from the lookup (simplified database) using a where clause and the lookup sort order
    ''' </summary>
    ''' <param name="Predicate">OPTIONAL - Can use the [table name to reference fields if required - do not use where in this parameter</param>
    Public Async Function EthnicGroupLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKEthnicGroupModel))
        Dim srReply As New ServerLKModelListReplyContext(Of LKEthnicGroupModel)

        Dim lstEthnicGroups As New List(Of LKEthnicGroupModel)

        ' Table name
        Dim stTable As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            stTable = stTable & "Master"
        End If

        Dim stWhere As String = ""
        ' A non-empty sort order is appended as it is, so it must include its own "order by". The
        ' default sorts by description.
        Dim stSortOrder As String = GetLookupListSortOrder()

        If stSortOrder = "" Then
            stSortOrder = "order by " & stTable & ".EthnicGroupDsc"
        End If

        ' Soft-deleted rows are always excluded. A supplied Predicate is placed verbatim inside
        ' parentheses and ANDed with that filter, so it must not start with "where". It may name
        ' columns as tblEthnicGroup.Column, or tblEthnicGroupMaster.Column when the master table
        ' is used.
        stWhere = LookupSQL()

        'Check to see if the 'where' clause has been built
        If Predicate = "" Then
            'no where criteria nothing to do
            stWhere = stWhere & " where " & stTable & ".RecordDeleted = 0 " & stSortOrder
        Else
            'create a where from the supplied criteria
            stWhere = stWhere & " where (" & Predicate & ") and " & stTable & ".RecordDeleted = 0 " & stSortOrder
        End If

        Using dc = New DatabaseConnection
            Using cmdSelect As New SqliteCommand(stWhere, dc.Connection)
                Try
                    cmdSelect.CommandType = CommandType.Text
                    Using sdr = Await cmdSelect.ExecuteReaderAsync
                        While sdr.Read
                            lstEthnicGroups.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is set only after every row has been read, so a mid-read failure
                    ' leaves it unset.
                    srReply.ModelList = lstEthnicGroups
                Catch ex As Exception
                    srReply.Success = False
                    srReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    srReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                End Try
            End Using
        End Using

        Return srReply
    End Function

    ''' <summary>
    '''  Gets a single EthnicGroup from the lookup database (simplified fields and read only)
    ''' </summary>
    ''' <param name="EthnicGroup">REQUIRED - PrimaryKey Value</param>
    Public Async Function EthnicGroupLookupItemAsync(EthnicGroup As Guid) As Task(Of ServerLKModelReplyContext(Of LKEthnicGroupModel))
        Dim srReply As New ServerLKModelReplyContext(Of LKEthnicGroupModel)


        ' Table name
        Dim stTable As String = "tblEthnicGroup"

        If UseMasterDatabase Then
            stTable = stTable & "Master"
        End If

        ' This compares against the same Guid text form the writes store. A missing or
        ' soft-deleted key leaves Model as Nothing, with no error set.
        Dim lstReply = Await EthnicGroupLookupAsync($"{stTable}.EthnicGroup = '{EthnicGroup}'")
        If lstReply.Success Then
            srReply.Model = lstReply.ModelList.FirstOrDefault
        Else
            srReply.SetError(lstReply.ErrorContext, "")
        End If

        Return srReply
    End Function


#End Region

#Region "API Access Actions"

    ''' <summary>
    ''' Gets a List of EthnicGroups
    ''' </summary>
    ''' <param name="IncludeArchive">OPTIONAL - Default = false</param>
    ''' <param name="Offset">OPTIONAL - Used for paging start record, Default = 0</param>
    ''' <param name="Take">OPTIONAL - Used for paging take qty, Default = 10000</param>
    Public Async Function GetEthnicGroupModelListAsync(Optional IncludeArchive As Boolean = False,
                                                     Optional Offset As Integer = 0,
                                                     Optional Take As Integer = 10000
                                                     ) As Task(Of ServerModelListReplyContext(Of EthnicGroupModel))

        ' The Booleans render as "True" or "False" in the query string. By default this asks for
        ' the first 10000 records.
        Dim stParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Dim srReply = Await GetModelListAsync(Of EthnicGroupModel)("EthnicGroup/GetEthnicGroupModelList",
                                         stParams).ConfigureAwait(False)

        Return srReply
    End Function

    ''' <summary>
    ''' Gets an EthnicGroup from the central server API
    ''' </summary>
    ''' <param name="EthnicGroup">REQUIRED - PrimaryKey Value</param>
    Public Async Function GetEthnicGroupModelAsync(EthnicGroup As Guid) As Task(Of ServerModelReplyContext(Of EthnicGroupModel))
        ' The key is sent in the Guid's default text form.
        Dim stParams As String = $"EthnicGroup={EthnicGroup}"

        Dim srReply = Await GetModelAsync(Of EthnicGroupModel)("EthnicGroup", stParams).ConfigureAwait(False)

        Return srReply
    End Function

    ''' <summary>
    ''' Update an EthnicGroup record on the central server database throught the API.
    ''' </summary>
    ''' <param name="EthnicGroupModel">REQUIRED - Object model </param>
    Public Async Function UpdateEthnicGroupModelAsync(EthnicGroupModel As EthnicGroupModel) As Task(Of ServerReplyContext)
        Dim srUpdate = Await UpdateModelAsync(Of EthnicGroupModel)("EthnicGroup", EthnicGroupModel).ConfigureAwait(False)

        If srUpdate.Success Then
            ' Changes are accepted only after the server call succeeds, so a failed send leaves
            ' the model still flagged as changed.
            EthnicGroupModel.AcceptAllChanges()
        End If

        Return srUpdate
    End Function

    ''' <summary>
    ''' Update list of  EthnicGroups on the central server database through the API
    ''' </summary>
    ''' <param name="EthnicGroupModels">REQUIRED - List of EthnicGroups that are to be updated, will only send models that have changed</param>
    Public Async Function UpdateEthnicGroupModelListAsync(EthnicGroupModels As List(Of EthnicGroupModel)) As Task(Of ServerReplyContext)
        ' An empty list makes no server call and returns a fresh reply.
        If EthnicGroupModels.Count > 0 Then
            'Get updates and deletes - add array then filter using where.
            Dim lstAddedOrModified = EthnicGroupModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            ' Only added, modified or deleted models are sent. If none have changed, the call
            ' still runs with an empty list.
            Dim srUpdate = Await UpdateModelListAsync(Of EthnicGroupModel)("EthnicGroup", lstAddedOrModified).ConfigureAwait(False)

            If srUpdate.Success Then
                ' Only the models that were sent have their changes accepted.
                For Each m In lstAddedOrModified
                    m.AcceptAllChanges()
                Next
            End If

            Return srUpdate
        End If

        Return New ServerReplyContext
    End Function


#End Region

#Region "API Sync Actions"

    ''' <summary>
    ''' Gets EthnicGroups that have changed since parameter datetime to allow syncing to local consolidation db
    ''' </summary>
    ''' <param name="LastSyncDateTime">REQUIRED - DateTime of last sync - records items with modifieddate greater than this will be pulled down to the local DB</param>
    ''' <param name="Offset">REQUIRED - start of paging window</param>
    ''' <param name="Take">REQUIRED - Length of page window</param>
    ''' <param name="CustomerID">RETURNED record must match this customerid</param>
    ''' <param name="Owner">RETURNED record must match this owner ID</param>
    ''' <param name="SyncSplitMode">RETURNED record will use the parameter to use the correct comparison in the Customer and Type return condition</param>
    Public Async Function GetEthnicGroupToSyncAsync(LastSyncDateTime As DateTime,
                                                  Offset As Integer,
                                                  Take As Integer,
                                                  CustomerID As System.Guid,
                                                  Owner As System.Guid,
                                                  SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of EthnicGroupModel))

        Return Await GetToSyncAsync(Of EthnicGroupModel)("EthnicGroup",
                                                   LastSyncDateTime, Offset, Take,
                                                   CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Update an EthnicGroup model on the local consolidation db from central server
    '''  This way will use the primary keys in the model to find the local record 
    ''' </summary>
    ''' <param name="RecordInSync">REQUIRED - Boolean Should the updated record be marked as in sync?</param>
    ''' <param name="EthnicGroupModel">REQUIRED - the EthnicGroup models Object</param>
    Public Async Function UpdateEthnicGroupToSyncAsync(RecordInSync As Boolean, EthnicGroupModel As EthnicGroupModel) As Task(Of ServerReplyContext)

        ' Wrapping the model in a one-element list runs it through the same exists, update or
        ' insert path and transaction as the list method.
        Dim qEthnicGroup As New List(Of EthnicGroupModel) From {EthnicGroupModel}

        'has to be done as gets didn't return what is put in. must be the as per table not sqlite result values.
        Return Await UpdateEthnicGroupListToSyncAsync(RecordInSync, qEthnicGroup)
    End Function
#End Region


End Class
