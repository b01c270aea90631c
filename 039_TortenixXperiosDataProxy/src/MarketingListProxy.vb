' Gives marketing lists two data paths: a local SQLite table, and a remote service reached through
' base-class helpers for list, get, update and to-sync fetches. Every local method picks the table
' the same way, using tblMarketingList or, when UseMasterDatabase is set, tblMarketingListMaster,
' and opens its own DatabaseConnection. Failures come back in a reply context rather than as
' thrown exceptions. The local read and write methods assume the table exists, which
' ValidateLocalTable ensures. The sync writers branch on RecordInSync, so one set of methods
' stamps rows either as matching the server or as locally changed.
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The a proxy class for MarketingList 
''' </summary>
Public Class MarketingListProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MarketingListProxy" /> class.
    ''' </summary>
    Public Sub New()
        ' Sets none of the API key, master-database or service flags here, so they keep whatever
        ' the base class gives them.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MarketingListProxy" /> class.
    ''' </summary>
    ''' <param name="APIKey">The API key.</param>
    ''' <param name="UseMaster">if set to <c>true</c> [use master].</param>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only
        ' overload below defaults it to False, so the same omitted argument behaves differently
        ' depending on which constructor is called.
        MyBase.New()
        ' Me. is needed because the parameters share their names with the inherited properties;
        ' without it the assignment would target the parameter itself.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MarketingListProxy" /> class.
    ''' </summary>
    ''' <param name="UseMaster">if set to <c>true</c> [use master].</param>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' No API key is set here, so calls rely on whatever key the base class already holds.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub
#Region "Local Database Handling"
    ''' <summary>
    ''' Test the state of the local table and create if missing, alter if wrong schema.
    ''' </summary>         
    '''<returns> A populate ServerObjectReplyContext</returns>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True and is only set False once the table has been created or
        ' recreated, so True means the existing table was left alone and False means it is new and
        ' empty.
        Dim SRC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim SQL As String
        SQL = "tblMarketingList"
        If UseMasterDatabase = True Then
            SQL = SQL & "Master"
        End If

        Using DBC As New DatabaseConnection
            ' The stored version number is compared against 1 below; any other value counts as an
            ' out-of-date schema.
            Dim SORC As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(SQL, DBC.Connection)
            If SORC.Success = False Then
                ' The version failure is carried over with ReplyObject set to False.
                Return SORC.AsServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim SRC2 As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(SQL, DBC.Connection)
            ' The TableExists reply is returned as it stands, error and all.
            If SRC2.Success = False Then Return SRC2
            ' Only drop if schema out of date, and then we switch the table to drop and recreate
            If (SORC.ReplyObject <> 1 OrElse SRC2.ReplyObject = False) Then
                If SRC2.ReplyObject = True Then
                    ' Dropping discards every row in the local table, including any rows still
                    ' flagged as locally modified.
                    Dim SRC3 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & SQL, DBC.Connection)
                    If SRC3.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRC3.ErrorContext
                        Return SRC
                    End If
                End If
                ' The model supplies the create statements as a list and they run in order on this
                ' connection; the first failure returns its error, and later statements are not
                ' run.
                Dim List As List(Of String) = MarketingListModel.GetCreateSQLite(UseMasterDatabase)
                For Each SQLComm In List
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQLComm, DBC.Connection)
                    If CreateReply.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = CreateReply.ErrorContext
                        Return SRC
                    End If
                Next
                SRC.ReplyObject = False
            End If
        End Using
        Return SRC
    End Function

    ''' <summary>
    ''' Reads a single lookup object from the current row of the data reader.
    ''' </summary> 
    ''' <returns>a populated lookup object</returns>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKMarketingListModel
        ' Columns are read by name from the reader's current row, so the caller must have called
        ' Read first. MarketingList is stored as text and parsed back to a Guid. QueryID may be
        ' NULL and goes through ReadSQLiteNullable, while the other columns rely on Visual Basic's
        ' implicit conversion from Object.
        Dim LK As New LKMarketingListModel With {
            .MarketingList = Guid.Parse(sdr("MarketingList")),
            .MarketingListDsc = sdr("MarketingListDsc"),
            .QueryID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("QueryID"), "Guid"),
            .ContactIDColumn = sdr("ContactIDColumn"),
            .Archive = sdr("Archive")
            }
        Return LK
    End Function

    ''' <summary>
    ''' A very simple lookup string.
    ''' </summary> 
    ''' <returns>the select statement for the lookup</returns>
    Public Function LookupSQL() As String
        Dim SQL As String = "tblMarketingList"
        If UseMasterDatabase = True Then
            SQL = SQL & "Master"
        End If
        ' No where or order clause is added here, so MarketingListLookupAsync can append its own "
        ' where ..." directly after the table name.
        Return "Select * from " & SQL
    End Function

    ''' <summary>
    ''' Inserts or updates the record list to markalllastsync.
    ''' </summary>
    ''' <param name="MarketingListModels">A list of <see cref="MarketingListModel"/>.</param>
    ''' <returns>A populated ServerReplyContext</returns>
    Public Async Function UpdateMarketingListListToSyncAsync(RecordInSync As Boolean, MarketingListModels As List(Of MarketingListModel)) As Task(Of ServerReplyContext)

        ' Upserts each model by key inside one transaction. A row is found with a select, then
        ' either updated or inserted, and the whole batch is committed only when every row
        ' succeeds.
        Dim SRC As New ServerReplyContext
        Dim SQL As String
        SQL = "tblMarketingList"
        If UseMasterDatabase = True Then
            SQL = SQL & "Master"
        End If
        ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction. An early
        ' Return skips Commit, and disposing the transaction then rolls back rows already written
        ' in this call.
        Using DBC As New DatabaseConnection
            'Need to start a transaction
            Using Trans = DBC.Connection.BeginTransaction(True)
                ' Used only to test whether the key already exists; the column value itself is
                ' never read.
                Using SelComm As New Microsoft.Data.Sqlite.SqliteCommand("Select [MarketingList] from " &
                        SQL & " where MarketingList = @MarketingList", DBC.Connection, Trans)
                    SelComm.CommandType = CommandType.Text
                    ' The update writes RecordDeleted nowhere, so a row previously flagged as
                    ' deleted stays flagged after being updated.
                    Using Comm As New Microsoft.Data.Sqlite.SqliteCommand("Update " & SQL & " Set " &
                        "[MarketingList] = @MarketingList," &
                        "[MarketingListDsc] = @MarketingListDsc," &
                        "[QueryID] = @QueryID," &
                        "[ContactIDColumn] = @ContactIDColumn," &
                        "[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                        " Where  [MarketingList]= @MarketingList",
                        DBC.Connection, Trans)
                        Comm.CommandType = CommandType.Text
                        ' The insert always writes RecordDeleted as 0, so newly inserted rows are
                        ' visible to MarketingListLookupAsync straight away.
                        Using InsComm As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & SQL & "(" &
                            "[MarketingList]," &
                            "[MarketingListDsc]," &
                            "[QueryID]," &
                            "[ContactIDColumn]," &
                            "[Archive]," &
                            "[ModifiedDateTime]," &
                            "[LastSyncDateTime]," &
                            "[RecordDeleted]" &
                            ") values (" &
                            "@MarketingList," &
                            "@MarketingListDsc," &
                            "@QueryID," &
                            "@ContactIDColumn," &
                            "@Archive," &
                            "@ModifiedDateTime," &
                             "@LastSyncDateTime" &
                            ",0)",
                            DBC.Connection, Trans)
                            InsComm.CommandType = CommandType.Text
                            Try
                                Dim Found As Boolean
                                ' All three commands are prepared once and reused for every model;
                                ' only their parameters change per iteration.
                                For Each MarketingListModel In MarketingListModels
                                    Found = False
                                    ' Clearing is required because AddWithValue appends
                                    ' parameters, and a second @MarketingList from the previous
                                    ' model would otherwise be added to the same command.
                                    SelComm.Parameters.Clear()
                                    ' The key is bound as its ToString text, matching the text
                                    ' form the insert stores, so string comparison in SQLite finds
                                    ' the row.
                                    SelComm.Parameters.AddWithValue("@MarketingList", MarketingListModel.MarketingList.ToString())
                                    Try
                                        Using SDR As SqliteDataReader = Await SelComm.ExecuteReaderAsync()
                                            ' Found is set if the select returns any row; the
                                            ' row's contents are ignored.
                                            While SDR.Read()
                                                Found = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        SRC.Success = False
                                        ' The failing select's text and parameters are attached,
                                        ' and the method returns without committing.
                                        SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelComm)
                                        Return SRC
                                    End Try
                                    If (Found = True) Then
                                        Comm.Parameters.Clear()
                                        Try
                                            Comm.Parameters.AddWithValue("@MarketingList", MarketingListModel.MarketingList.ToString())
                                            Comm.Parameters.AddWithValue("@MarketingListDsc", MarketingListModel.MarketingListDsc)
                                            Comm.Parameters.AddWithValue("@QueryID", CoreFunctions.SetSQLiteNullable(MarketingListModel.QueryID, "Guid"))
                                            Comm.Parameters.AddWithValue("@ContactIDColumn", MarketingListModel.ContactIDColumn)
                                            Comm.Parameters.AddWithValue("@Archive", MarketingListModel.Archive)
                                            ' When RecordInSync is True, ModifiedDateTime is
                                            ' cleared and LastSyncDateTime is set to now, marking
                                            ' the row as matching the server. When it is False,
                                            ' ModifiedDateTime is set to now and LastSyncDateTime
                                            ' keeps the model's value, marking a local change.
                                            ' Both times are local-time text in yyyy-MM-dd
                                            ' HH:mm:ss.fff form.
                                            If RecordInSync Then
                                                Comm.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                Comm.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                Comm.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                Comm.Parameters.AddWithValue("@LastSyncDateTime", $"{MarketingListModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            ' One failing update ends the whole batch, and the
                                            ' rows written earlier in this call are rolled back
                                            ' with the uncommitted transaction.
                                            Await Comm.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            SRC.Success = False
                                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)
                                            Return SRC
                                        End Try

                                    Else
                                        Try
                                            InsComm.Parameters.Clear()
                                            InsComm.Parameters.AddWithValue("@MarketingList", MarketingListModel.MarketingList.ToString())
                                            InsComm.Parameters.AddWithValue("@MarketingListDsc", MarketingListModel.MarketingListDsc)
                                            InsComm.Parameters.AddWithValue("@QueryID", CoreFunctions.SetSQLiteNullable(MarketingListModel.QueryID, "Guid"))
                                            InsComm.Parameters.AddWithValue("@ContactIDColumn", MarketingListModel.ContactIDColumn)
                                            InsComm.Parameters.AddWithValue("@Archive", MarketingListModel.Archive)
                                            ' Same timestamp rule as the update branch, so a row
                                            ' gets the same sync state whether it was inserted or
                                            ' updated.
                                            If RecordInSync Then
                                                InsComm.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                InsComm.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                InsComm.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                InsComm.Parameters.AddWithValue("@LastSyncDateTime", $"{MarketingListModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await InsComm.ExecuteNonQueryAsync()
                                        Catch ex As Exception
                                            SRC.Success = False
                                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsComm)
                                            Return SRC
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                ' Catches errors raised outside the per-command handlers, such as
                                ' during enumeration of the list, and records the connection
                                ' string instead of a command.
                                SRC.Success = False
                                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                SRC.ErrorContext.AdditionalInformation = $"Connection String : {DBC.Connection.ConnectionString}"
                                Return SRC
                            End Try
                        End Using
                    End Using
                End Using
                ' Only reached when no model failed, because every failure path above returns
                ' first.
                Trans.Commit()
            End Using
        End Using
        Return SRC
    End Function

    ''' <summary>
    ''' The delete marketing list mark in sync.
    ''' </summary>
    ''' <param name="MarketingList">.</param>
    ''' <returns>A populated ServerReplyContext</returns>
    Public Async Function DeleteMarketingListToSyncAsync(RecordInSync As Boolean, MarketingList As Guid) As Task(Of ServerReplyContext)
        ' Removes one local row. When RecordInSync is True the row is physically deleted;
        ' otherwise it is kept with RecordDeleted set to 1, which hides it from
        ' MarketingListLookupAsync.
        Dim SRC As New ServerReplyContext
        Dim SQL As String
        SQL = "tblMarketingList"
        If UseMasterDatabase = True Then
            SQL = SQL & "Master"
        End If
        Using DBC As New DatabaseConnection
            Using Trans = DBC.Connection.BeginTransaction(True)
                Dim Comm As Microsoft.Data.Sqlite.SqliteCommand
                If RecordInSync Then
                    Comm = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & SQL &
                                                           " where [MarketingList] = @MarketingList", DBC.Connection, Trans)
                    ' Using on the already-assigned variable disposes the command when the branch
                    ' ends.
                    Using Comm
                        Comm.CommandType = CommandType.Text
                        Try
                            Comm.Parameters.AddWithValue("@MarketingList", MarketingList.ToString())
                            Await Comm.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' The error is recorded but the method carries on to Commit; with only
                            ' this one statement in the transaction, nothing else is committed
                            ' alongside it.
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)
                        End Try
                    End Using
                Else
                    ' The soft delete changes only RecordDeleted and leaves ModifiedDateTime and
                    ' LastSyncDateTime as they were.
                    Comm = New Microsoft.Data.Sqlite.SqliteCommand("Update " & SQL &
                                                           " Set RecordDeleted = 1 where [MarketingList] = @MarketingList", DBC.Connection, Trans)
                    Using Comm
                        Comm.CommandType = CommandType.Text
                        Try
                            Comm.Parameters.AddWithValue("@MarketingList", MarketingList.ToString())
                            Await Comm.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)
                        End Try
                    End Using
                End If

                ' Commits in both branches, whether or not the statement failed.
                Trans.Commit()
            End Using
        End Using
        Return SRC
    End Function

    ''' <summary>
    ''' The delete marketing lists mark in sync.
    ''' </summary>
    ''' <param name="syncMarketingListGuids">The sync marketing list Guids.</param>
    ''' <returns>A populated ServerReplyContext</returns>
    Public Async Function DeleteMarketingListListToSyncAsync(RecordInSync As Boolean, syncMarketingListGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        ' Same delete-or-flag rule as DeleteMarketingListToSyncAsync, applied to many keys in a
        ' single statement.
        Dim SRC As New ServerReplyContext
        Dim SQL As String
        SQL = "tblMarketingList"
        If UseMasterDatabase = True Then
            SQL = SQL & "Master"
        End If
        ' The keys are joined into a quoted, comma-separated literal list rather than bound as
        ' parameters; for two Guids a and b it becomes 'a','b'. Guid.ToString produces the same
        ' text form the upsert stores, so the IN comparison matches.
        Dim strList As String
        strList = ""
        For Each SyncMarketingListGuid In syncMarketingListGuids
            If (strList <> "") Then strList &= ","
            strList &= "'" & SyncMarketingListGuid.ToString & "'"
        Next

        Using DBC As New DatabaseConnection
            Using Trans = DBC.Connection.BeginTransaction(True)
                Dim Comm As Microsoft.Data.Sqlite.SqliteCommand
                ' True deletes the matching rows outright, while False flags them with
                ' RecordDeleted = 1.
                If RecordInSync Then
                    Comm = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & SQL &
                                                           " where [MarketingList] In (" & strList & ")", DBC.Connection, Trans)
                    Using Comm
                        Comm.CommandType = CommandType.Text
                        Try
                            Await Comm.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' As in the single-row version, a failure is recorded and the
                            ' transaction is still committed below.
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)
                        End Try
                    End Using
                Else
                    Comm = New Microsoft.Data.Sqlite.SqliteCommand("Update " & SQL &
                                                           " Set RecordDeleted = 1 where [MarketingList] In (" & strList & ")", DBC.Connection, Trans)
                    Using Comm
                        Comm.CommandType = CommandType.Text
                        Try
                            Await Comm.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            SRC.Success = False
                            SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Comm)
                        End Try
                    End Using
                End If
                Trans.Commit()
            End Using
        End Using
        Return SRC
    End Function
#End Region

#Region "Normal Web Service Handling"

    ''' <summary>
    ''' Returns the list of marketing lists
    ''' </summary>
    ''' <param name="Predicate">The <see cref="String"/>.</param>
    ''' <returns>A populated <see cref="ServerLKModelListReplyContext(Of LKMarketingListModel)"/>.</returns>
    Public Async Function MarketingListLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKMarketingListModel))
        ' Builds one select from LookupSQL, an optional caller predicate, the RecordDeleted = 0
        ' filter and a sort order, then maps every returned row through ReadLookup.
        Dim SRC As New ServerLKModelListReplyContext(Of LKMarketingListModel)
        Dim List As New List(Of LKMarketingListModel)
        Dim SQL As String
        SQL = "tblMarketingList"
        If UseMasterDatabase = True Then
            SQL = SQL & "Master"
        End If

        Dim Where As String = ""

        'OrderBy
        Dim OrderBy = GetLookupListSortOrder()
        If OrderBy = "" Then
            OrderBy = "order by " & SQL & ".MarketingListDsc"
        End If

        'Predicate
        Where = LookupSQL()
        If Predicate = "" Then
            Where = Where & " where " & SQL & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The predicate is inserted as raw SQL, so it must use table-qualified column names.
            ' The parentheses keep an OR inside it from escaping the deleted-row filter: a
            ' predicate of "A or B" becomes "where (A or B) and tblMarketingList.RecordDeleted =
            ' 0".
            Where = Where & " where (" & Predicate & ") and " & SQL & ".RecordDeleted = 0 " & OrderBy
        End If

        Using DBC As New DatabaseConnection
            ' No transaction is used because this is a single read.
            Using SqliteComm As New Microsoft.Data.Sqlite.SqliteCommand(Where, DBC.Connection)
                Try
                    SqliteComm.CommandType = CommandType.Text
                    Using SDR As SqliteDataReader = Await SqliteComm.ExecuteReaderAsync()
                        While SDR.Read()
                            List.Add(ReadLookup(SDR))
                        End While
                    End Using
                    ' ModelList is only assigned after every row has been read; on failure it is
                    ' left untouched and the error context carries the command text.
                    SRC.ModelList = List
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteComm)
                End Try
            End Using
        End Using
        Return SRC
    End Function

    ''' <summary>
    '''  Looks up an item in the LocalDatabase
    ''' </summary>
    ''' <param name="MarketingList">The <see cref="Guid"/>.</param>
    ''' <returns>A populated <see cref="ServerLKModelReplyContext(Of LKMarketingListModel)"/>.</returns>
    Public Async Function MarketingListLookupItemAsync(MarketingList As Guid) As Task(Of ServerLKModelReplyContext(Of LKMarketingListModel))
        Dim SRC As New ServerLKModelReplyContext(Of LKMarketingListModel)
        Dim SQL As String
        ' Chooses the same table name as the other methods, just written as a single If
        ' expression.
        SQL = If(UseMasterDatabase, "tblMarketingListMaster", "tblMarketingList")
        ' Formatting the Guid with {0} gives its standard hyphenated text, which matches the
        ' stored key, so the predicate selects at most that one row.
        Dim SRCList = Await MarketingListLookupAsync(String.Format(SQL & ".MarketingList = '{0}'", MarketingList))
        If SRCList.Success Then
            ' A key that is missing or soft-deleted yields a successful reply whose Model is
            ' Nothing.
            SRC.Model = SRCList.ModelList.FirstOrDefault
        Else
            ' Only the error context is copied from the list reply; no list data is carried over.
            SRC.SetError(SRCList.ErrorContext, "")
        End If
        Return SRC
    End Function

    ''' <summary>
    ''' Retursn the model list for marketing list
    ''' </summary>
    ''' <param name="IncludeArchive">The <see cref="Boolean"/>.</param>
    ''' <param name="Offset">The <see cref="Integer"/>.</param>
    ''' <param name="Take">The <see cref="Integer"/>.</param>
    ''' <returns> A populated <see cref="ServerModelListReplyContext(Of MarketingListModel)"/>.</returns>
    Public Async Function GetMarketingListModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of MarketingListModel))
        ' Builds a query string in which Boolean values format as True or False; the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of MarketingListModel)("MarketingList/GetMarketingListModelList", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The get marketing list model.
    ''' </summary>
    ''' <param name="MarketingList">The marketing list.</param>
    ''' <returns>A populated ServerModelReplyContext</returns>
    Public Async Function GetMarketingListModelAsync(ByVal MarketingList As Guid) As Task(Of ServerModelReplyContext(Of MarketingListModel))
        ' The Guid is formatted into the query string in its standard hyphenated form.
        Dim Params As String = $"MarketingList={MarketingList}"
        Return Await GetModelAsync(Of MarketingListModel)("MarketingList", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The update marketing list model.
    ''' </summary>
    ''' <param name="MarketingListModel">The marketing list model.</param>
    ''' <returns>A populated ServerReplyContext</returns>
    Public Async Function UpdateMarketingListModelAsync(ByVal MarketingListModel As MarketingListModel) As Task(Of ServerReplyContext)
        Dim SRC As ServerReplyContext = Await UpdateModelAsync("MarketingList", MarketingListModel).ConfigureAwait(False)
        If SRC.Success = True Then
            ' Change tracking is reset only after the server accepts the update, so a failed call
            ' leaves the model still marked as changed.
            MarketingListModel.AcceptAllChanges()
        End If
        Return SRC
    End Function

    ''' <summary>
    ''' The update marketing list model list.
    ''' </summary>
    ''' <param name="MarketingListModels">The marketing list models.</param>
    ''' <returns>A populated ServerReplyContext</returns>
    Public Async Function UpdateMarketingListModelListAsync(ByVal MarketingListModels As List(Of MarketingListModel)) As Task(Of ServerReplyContext)
        ' An empty input list returns a new ServerReplyContext without contacting the service.
        If MarketingListModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; if none qualify, the service is
            ' still called with an empty list.
            Dim xList = (From m In MarketingListModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim SRC As ServerReplyContext = Await UpdateModelListAsync("MarketingList", xList).ConfigureAwait(False)
            If SRC.Success = True Then
                ' Only the models actually sent have their change state reset; unchanged models in
                ' the input are not touched.
                For Each MarketingListModel In xList
                    MarketingListModel.AcceptAllChanges()
                Next
            End If
            Return SRC
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' The get marketing list to sync.
    ''' </summary>
    ''' <param name="LastSyncDateTime">The last sync date time.</param>
    ''' <param name="Offset">The offset.</param>
    ''' <param name="Take">The take.</param>
    ''' <param name="CustomerID">The customer i d.</param>
    ''' <param name="Owner">The owner.</param>
    ''' <param name="SyncSplitMode">The sync split mode.</param>
    ''' <returns>A populated ServerLKModelListReplyContext(Of MarketingListModel)</returns>
    Public Async Function GetMarketingListToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of MarketingListModel))
        ' Paging, the last-sync cut-off, customer and owner filtering and the split mode are all
        ' passed through to the base helper for the MarketingList endpoint.
        Return Await GetToSyncAsync(Of MarketingListModel)("MarketingList", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The update marketing list to sync.
    ''' </summary>
    ''' <param name="RecordInSync">The record in sync.</param>
    ''' <param name="MarketingListModel">The marketing list model.</param>
    ''' <returns>A populated ServerReplyContext</returns>
    Public Async Function UpdateMarketingListToSyncAsync(RecordInSync As Boolean, ByVal MarketingListModel As MarketingListModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list, so it follows the same
        ' select-then-update-or-insert path and transaction as a batch.
        Return Await UpdateMarketingListListToSyncAsync(RecordInSync, New List(Of MarketingListModel) From {MarketingListModel})
    End Function
#End Region

End Class
