' Keeps a local SQLite copy of vision observation question records and passes model reads and
' writes through to a remote service via the base proxy's helpers. Every local method picks its
' table from UseMasterDatabase, adding "Master" to the base name, so the constructors' flag
' decides which table all later calls touch. ValidateLocalTable should run before the local
' methods, because it rebuilds the table when the stored schema version or the table itself is
' wrong. The sync methods then write rows inside one transaction per call. The lookup methods read
' rows not marked RecordDeleted through LookupSQL and ReadLookup, and the model methods only build
' URL suffixes for the base class.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports System.Threading.Tasks
Imports System.Linq

Partial Public Class VisionObservationQuestionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no flags or key, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the constructor that takes
    ''' no key, so the two overloads act differently when the caller leaves it out.
    ''' </summary>
    Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Chooses the table and service mode but sets no APIKey, so any key comes from the base class.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region " Local Table Functions "

    ''' <summary>
    ''' ReplyObject stays True when the table exists at the current version. It becomes False after
    ''' the table has been dropped and recreated, and Success is False with the error context when a
    ''' step fails. Example: a stored version of 0 with the table present leads to drop, create and
    ''' ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim ValidateResult As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' We need a table name
        Dim TableName As String = "tblVisionObservationQuestion"
        ' With UseMasterDatabase set, the name becomes "tblVisionObservationQuestionMaster". The
        ' same suffix rule is repeated in every method, so all of them must stay in step.
        If UseMasterDatabase Then TableName &= "Master"

        Using dbc As New DatabaseConnection

            ' Schema version this code expects. Any stored version that differs from it forces a
            ' drop and rebuild, which discards the local rows.
            Dim CurrentVersionNo As Integer = 1

            ' A failed version read is turned into a Boolean reply with ReplyObject False, keeping
            ' the failure's error details.
            Dim versionResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbc.Connection)
            If Not versionResult.Success Then
                ValidateResult = versionResult.AsServerObjectReplyContext(Of Boolean)(False)
                Return ValidateResult
            End If

            ' This reply already has the Boolean type, so a failure is returned as it is.
            Dim tableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbc.Connection)
            If Not tableExistsResult.Success Then
                Return tableExistsResult
            End If

            ' A rebuild happens when either the version is wrong or the table is missing. Only
            ' when both checks pass is the table left alone.
            If versionResult.ReplyObject <> CurrentVersionNo OrElse Not tableExistsResult.ReplyObject Then

                Dim createSQLList As List(Of String)

                ' Drop the existing table so it can be rebuilt
                If tableExistsResult.ReplyObject Then
                    ' The drop is attempted only when the table exists, so a first run on a fresh
                    ' database goes straight to creation.
                    Dim dropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbc.Connection)
                    If Not dropResult.Success Then
                        ValidateResult.Success = False
                        ValidateResult.ErrorContext = dropResult.ErrorContext
                        Return ValidateResult
                    End If
                End If

                ' The model supplies the create statements for the chosen table, run in list
                ' order. They run outside any transaction, so statements that succeeded before a
                ' failing one stay in effect.
                createSQLList = VisionObservationQuestionModel.GetCreateSQLite(UseMasterDatabase)
                For Each createSQL As String In createSQLList
                    Dim createResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(createSQL, dbc.Connection)
                    If Not createResult.Success Then
                        ValidateResult.Success = False
                        ValidateResult.ErrorContext = createResult.ErrorContext
                        Return ValidateResult
                    End If
                Next

                ' Tells the caller that the table was just created rather than found already
                ' valid.
                ValidateResult.ReplyObject = False

            End If

        End Using

        Return ValidateResult

    End Function

#End Region

#Region " VisionObservationQuestion Lookup Functions "

    ''' <summary>
    ''' Maps the reader's current row, so the caller must already have called Read. The two Guid
    ''' columns are stored as text and parsed with Guid.Parse. The other columns are assigned
    ''' straight from the reader's Object values through Visual Basic's implicit conversion. It is
    ''' Shared, so it uses no instance state such as UseMasterDatabase.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionObservationQuestionModel

        ReadLookup = New LKVisionObservationQuestionModel With {
            .VisionObservationQuestion = Guid.Parse(sdr("VisionObservationQuestion")),
            .VisionObservationQuestionDsc = sdr("VisionObservationQuestionDsc"),
            .VisionObservationQuestionNo = sdr("VisionObservationQuestionNo"),
            .VisionObservationCategory = Guid.Parse(sdr("VisionObservationCategory")),
            .QuestionExplanation = sdr("QuestionExplanation"),
            .Answer1 = sdr("Answer1"),
            .Answer2 = sdr("Answer2"),
            .Answer3 = sdr("Answer3"),
            .Answer4 = sdr("Answer4"),
            .Answer5 = sdr("Answer5"),
            .Answer6 = sdr("Answer6"),
            .Answer7 = sdr("Answer7"),
            .Answer8 = sdr("Answer8"),
            .Answer1Points = sdr("Answer1Points"),
            .Answer2Points = sdr("Answer2Points"),
            .Answer3Points = sdr("Answer3Points"),
            .Answer4Points = sdr("Answer4Points"),
            .Answer5Points = sdr("Answer5Points"),
            .Answer6Points = sdr("Answer6Points"),
            .Answer7Points = sdr("Answer7Points"),
            .Answer8Points = sdr("Answer8Points"),
            .Archive = sdr("Archive")
        }

    End Function

    ''' <summary>
    ''' Returns a select of every column with no clause, so callers can append their own where and
    ''' order by text directly.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim TableName As String = "tblVisionObservationQuestion"
        If UseMasterDatabase Then TableName &= "Master"

        Return "Select * from " & TableName & ""

    End Function

#End Region

#Region " Sync Functions "

    ''' <summary>
    ''' Wraps the one model in a one-item list so it goes through the same lookup, update or insert
    ''' and transaction logic as the list version.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationQuestionModel As VisionObservationQuestionModel) As Task(Of ServerReplyContext)

        Return Await UpdateVisionObservationQuestionListToSyncAsync(RecordInSync, New List(Of VisionObservationQuestionModel) From {VisionObservationQuestionModel})

    End Function

    ''' <summary>
    ''' Upserts each model: it selects by key, then runs the update when a row is found and the
    ''' insert otherwise. The first failure returns at once, and the transaction is disposed without
    ''' Commit, which in Microsoft.Data.Sqlite rolls back all items written so far. RecordInSync
    ''' picks how ModifiedDateTime and LastSyncDateTime are filled for every row in the call.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationQuestionModels As List(Of VisionObservationQuestionModel)) As Task(Of ServerReplyContext)

        Dim UpdateVisionObservationQuestionSync As ServerReplyContext = New ServerReplyContext


        ' We need a table name
        Dim TableName As String = "tblVisionObservationQuestion"
        If UseMasterDatabase Then TableName &= "Master"

        ' Try and perform a get
        Using dbc As New DatabaseConnection


            ' The True argument is Microsoft.Data.Sqlite's deferred flag, so the database lock is
            ' taken at the first statement rather than when the transaction begins.
            Using sqlTransaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)


                ' Lets set the SQL Definitions
                Dim getSQL As String = "Select [VisionObservationQuestion] from " & TableName & " where VisionObservationQuestion = @VisionObservationQuestion"
                ' The three commands are built once and reused for every item. Each use clears its
                ' parameters first, so no value carries over from the previous model.
                Dim getSqliteCommand As New SqliteCommand(getSQL, dbc.Connection, sqlTransaction)
                getSqliteCommand.CommandType = Data.CommandType.Text

                ' The key column is set to its own value, and RecordDeleted is not touched, so a
                ' row already marked deleted stays marked after an update.
                Dim updateSQL As String = "Update " & TableName & " Set [VisionObservationQuestion] = @VisionObservationQuestion,[VisionObservationQuestionDsc] = @VisionObservationQuestionDsc,[VisionObservationQuestionNo] = @VisionObservationQuestionNo,[VisionObservationCategory] = @VisionObservationCategory,[QuestionExplanation] = @QuestionExplanation,[Answer1] = @Answer1,[Answer2] = @Answer2,[Answer3] = @Answer3,[Answer4] = @Answer4,[Answer5] = @Answer5,[Answer6] = @Answer6,[Answer7] = @Answer7,[Answer8] = @Answer8,[Answer1Points] = @Answer1Points,[Answer2Points] = @Answer2Points,[Answer3Points] = @Answer3Points,[Answer4Points] = @Answer4Points,[Answer5Points] = @Answer5Points,[Answer6Points] = @Answer6Points,[Answer7Points] = @Answer7Points,[Answer8Points] = @Answer8Points,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionObservationQuestion]= @VisionObservationQuestion"
                Dim updateSqliteCommand As New SqliteCommand(updateSQL, dbc.Connection, sqlTransaction)
                updateSqliteCommand.CommandType = Data.CommandType.Text

                ' New rows are always written with RecordDeleted 0, which makes them visible to
                ' the lookup methods.
                Dim insertSQL As String = "Insert into " & TableName & "([VisionObservationQuestion],[VisionObservationQuestionDsc],[VisionObservationQuestionNo],[VisionObservationCategory],[QuestionExplanation],[Answer1],[Answer2],[Answer3],[Answer4],[Answer5],[Answer6],[Answer7],[Answer8],[Answer1Points],[Answer2Points],[Answer3Points],[Answer4Points],[Answer5Points],[Answer6Points],[Answer7Points],[Answer8Points],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionObservationQuestion,@VisionObservationQuestionDsc,@VisionObservationQuestionNo,@VisionObservationCategory,@QuestionExplanation,@Answer1,@Answer2,@Answer3,@Answer4,@Answer5,@Answer6,@Answer7,@Answer8,@Answer1Points,@Answer2Points,@Answer3Points,@Answer4Points,@Answer5Points,@Answer6Points,@Answer7Points,@Answer8Points,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
                Dim insertSqliteCommand As New SqliteCommand(insertSQL, dbc.Connection, sqlTransaction)
                insertSqliteCommand.CommandType = Data.CommandType.Text

                Try

                    ' Now the commands and table name are set just load up the provided parameters and perform the update 
                    For Each item0 In VisionObservationQuestionModels

                        ' Any returned row sets the flag, and the loop reads the reader to its end
                        ' before it is disposed, ahead of the next command on the same connection.
                        Dim recordFound As Boolean = False
                        getSqliteCommand.Parameters.Clear()
                        ' The key is bound as Guid text, the same form ReadLookup parses and the
                        ' lookup predicates compare against.
                        getSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestion", item0.VisionObservationQuestion.ToString)
                        Try
                            Using sdr0 As SqliteDataReader = Await getSqliteCommand.ExecuteReaderAsync

                                While sdr0.Read()
                                    recordFound = True
                                End While

                            End Using
                        Catch ex As Exception
                            ' The error is documented with the select command's text and
                            ' parameters, and the early Return leaves the transaction uncommitted.
                            UpdateVisionObservationQuestionSync.Success = False
                            UpdateVisionObservationQuestionSync.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                            UpdateVisionObservationQuestionSync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(getSqliteCommand)
                            Return UpdateVisionObservationQuestionSync
                        End Try

                        ' Only a found row is updated. A missing row falls through to the insert,
                        ' so the list can mix new and existing records.
                        If recordFound Then


                            ' Clear the parameters and load up the parameter list
                            updateSqliteCommand.Parameters.Clear()

                            Try
                                updateSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestion", item0.VisionObservationQuestion.ToString)
                                updateSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestionDsc", item0.VisionObservationQuestionDsc)
                                updateSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestionNo", item0.VisionObservationQuestionNo)
                                updateSqliteCommand.Parameters.AddWithValue("@VisionObservationCategory", item0.VisionObservationCategory.ToString)
                                updateSqliteCommand.Parameters.AddWithValue("@QuestionExplanation", item0.QuestionExplanation)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer1", item0.Answer1)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer2", item0.Answer2)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer3", item0.Answer3)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer4", item0.Answer4)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer5", item0.Answer5)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer6", item0.Answer6)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer7", item0.Answer7)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer8", item0.Answer8)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer1Points", item0.Answer1Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer2Points", item0.Answer2Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer3Points", item0.Answer3Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer4Points", item0.Answer4Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer5Points", item0.Answer5Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer6Points", item0.Answer6Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer7Points", item0.Answer7Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Answer8Points", item0.Answer8Points)
                                updateSqliteCommand.Parameters.AddWithValue("@Archive", item0.Archive)
                                ' In sync, ModifiedDateTime is cleared and LastSyncDateTime is
                                ' stamped with the current local time. Otherwise ModifiedDateTime
                                ' gets the current time, marking a local change, and the model's
                                ' own LastSyncDateTime is kept. Both use a four-digit year, month,
                                ' day, 24-hour time and milliseconds.
                                If RecordInSync Then
                                    updateSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    updateSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    updateSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item0.LastSyncDateTime))
                                End If

                                ' OK now perform the update
                                Await updateSqliteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                UpdateVisionObservationQuestionSync.Success = False
                                UpdateVisionObservationQuestionSync.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ' The error is documented with the update command's parameters as
                                ' they stood for the failing item.
                                UpdateVisionObservationQuestionSync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSqliteCommand)
                                Return UpdateVisionObservationQuestionSync
                            End Try

                        Else

                            ' The insert branch fills the same parameters as the update and
                            ' applies the same RecordInSync rule to the two timestamps.
                            Try
                                ' Clear the perameters and load up the parameter list
                                insertSqliteCommand.Parameters.Clear()

                                insertSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestion", item0.VisionObservationQuestion.ToString)
                                insertSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestionDsc", item0.VisionObservationQuestionDsc)
                                insertSqliteCommand.Parameters.AddWithValue("@VisionObservationQuestionNo", item0.VisionObservationQuestionNo)
                                insertSqliteCommand.Parameters.AddWithValue("@VisionObservationCategory", item0.VisionObservationCategory.ToString)
                                insertSqliteCommand.Parameters.AddWithValue("@QuestionExplanation", item0.QuestionExplanation)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer1", item0.Answer1)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer2", item0.Answer2)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer3", item0.Answer3)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer4", item0.Answer4)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer5", item0.Answer5)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer6", item0.Answer6)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer7", item0.Answer7)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer8", item0.Answer8)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer1Points", item0.Answer1Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer2Points", item0.Answer2Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer3Points", item0.Answer3Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer4Points", item0.Answer4Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer5Points", item0.Answer5Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer6Points", item0.Answer6Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer7Points", item0.Answer7Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Answer8Points", item0.Answer8Points)
                                insertSqliteCommand.Parameters.AddWithValue("@Archive", item0.Archive)
                                ' Same timestamp rule as the update branch, so a row gets the same
                                ' time fields whether it was inserted or updated.
                                If RecordInSync Then
                                    insertSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insertSqliteCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insertSqliteCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", item0.LastSyncDateTime))
                                End If
                                ' OK now perform the insert
                                Await insertSqliteCommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                UpdateVisionObservationQuestionSync.Success = False
                                UpdateVisionObservationQuestionSync.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                                UpdateVisionObservationQuestionSync.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertSqliteCommand)
                                Return UpdateVisionObservationQuestionSync
                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-item blocks, such as enumerating the list,
                    ' and reports the connection string instead of a command.
                    UpdateVisionObservationQuestionSync.Success = False
                    UpdateVisionObservationQuestionSync.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    UpdateVisionObservationQuestionSync.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return UpdateVisionObservationQuestionSync

                End Try

                ' Reached only when every item succeeded. An empty list commits a transaction that
                ' contains no writes.
                sqlTransaction.Commit()

            End Using

        End Using

        Return UpdateVisionObservationQuestionSync

    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise RecordDeleted is set to 1, so the
    ''' lookups hide the row while it stays in the table. Errors are only recorded in the reply,
    ''' never returned early, so the method goes on to the commit in both branches.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationQuestion As Guid) As Task(Of ServerReplyContext)

        Dim DeleteToSyncResult As New ServerReplyContext

        ' We need a table name
        Dim TableName As String = "tblVisionObservationQuestion"
        If UseMasterDatabase Then TableName &= "Master"

        ' Try and perform a get
        Using dbc As New DatabaseConnection

            Using sqlTransaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                ' A hard delete fits a record the caller already has in sync. The soft-delete
                ' branch keeps the row in the table with RecordDeleted set.
                If RecordInSync Then
                    Using delsqlc As New SqliteCommand("Delete from " & TableName & " where [VisionObservationQuestion] = @VisionObservationQuestion", dbc.Connection, sqlTransaction)

                        With delsqlc

                            .CommandType = Data.CommandType.Text

                            Try
                                ' The key is bound as Guid text to match the stored column. A Guid
                                ' with no matching row changes nothing and still reports success.
                                .Parameters.AddWithValue("@VisionObservationQuestion", VisionObservationQuestion.ToString)

                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                DeleteToSyncResult.Success = False
                                DeleteToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                                DeleteToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delsqlc)
                            End Try

                        End With

                    End Using
                Else
                    ' Only RecordDeleted changes here. ModifiedDateTime and LastSyncDateTime keep
                    ' their old values.
                    Using delsqlc As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationQuestion] = @VisionObservationQuestion", dbc.Connection, sqlTransaction)

                        With delsqlc

                            .CommandType = Data.CommandType.Text

                            Try
                                .Parameters.AddWithValue("@VisionObservationQuestion", VisionObservationQuestion.ToString)

                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                DeleteToSyncResult.Success = False
                                DeleteToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                                DeleteToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delsqlc)
                            End Try

                        End With

                    End Using
                End If

                ' Commits whatever the branch wrote. When the statement failed, nothing was
                ' changed, and the commit still runs.
                sqlTransaction.Commit()

            End Using

        End Using

        Return DeleteToSyncResult

    End Function

    ''' <summary>
    ''' Same hard-delete or soft-delete choice as the single-key version, applied to a whole list in
    ''' one statement through an IN list.
    ''' </summary>
    Public Async Function DeleteVisionObservationQuestionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationQuestionGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim DeleteToSyncResult As New ServerReplyContext

        ' We need a table name
        Dim TableName As String = "tblVisionObservationQuestion"
        If UseMasterDatabase Then TableName &= "Master"

        ' Build and array of parameters to suite the number of values to be deleted
        Dim parameterString As String = ""

        ' Builds a comma-separated, single-quoted list. For two keys g1 and g2 the clause becomes
        ' In ('g1','g2'). An empty list gives In (), which SQLite accepts and which matches no
        ' rows.
        For Each question In syncVisionObservationQuestionGuids
            If parameterString <> "" Then parameterString &= ","
            ' Values come from Guid.ToString, so each one holds only hex digits and hyphens and is
            ' placed directly in the SQL text instead of bound as a parameter.
            parameterString &= "'" & question.ToString & "'"
        Next

        ' Try and perform a get
        Using dbc As New DatabaseConnection

            Using sqlTransaction As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                ' Both statements reuse the same IN list, so the same keys are affected whichever
                ' branch runs.
                If RecordInSync Then

                    Using delsqlc As New SqliteCommand("Delete from " & TableName & " where [VisionObservationQuestion] In (" & parameterString & ")", dbc.Connection, sqlTransaction)


                        With delsqlc

                            .CommandType = Data.CommandType.Text

                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                DeleteToSyncResult.Success = False
                                DeleteToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                                DeleteToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delsqlc)
                            End Try

                        End With

                    End Using
                Else

                    Using delsqlc As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionObservationQuestion] In (" & parameterString & ")", dbc.Connection, sqlTransaction)

                        With delsqlc

                            .CommandType = Data.CommandType.Text

                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                DeleteToSyncResult.Success = False
                                DeleteToSyncResult.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                                DeleteToSyncResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delsqlc)
                            End Try

                        End With

                    End Using
                End If

                ' As in the single-key delete, failures are only recorded, and the commit runs in
                ' both cases.
                sqlTransaction.Commit()

            End Using

        End Using

        Return DeleteToSyncResult


    End Function

#End Region

#Region " VisionObservationQuestion Get Functions "

    ''' <summary>
    ''' Returns only rows with RecordDeleted 0. An optional Predicate is raw SQL and is wrapped in
    ''' parentheses, so an OR inside it cannot skip the deleted filter. Example: Predicate "X" gives
    ''' "Select * from tblVisionObservationQuestion where (X) and
    ''' tblVisionObservationQuestion.RecordDeleted = 0 order by
    ''' tblVisionObservationQuestion.VisionObservationQuestionDsc".
    ''' </summary>
    Public Async Function VisionObservationQuestionLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel))
        Dim Result As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel)

        Result = New ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel)
        Dim ModelList As New List(Of LKVisionObservationQuestionModel)


        ' We need a table name
        Dim TableName As String = "tblVisionObservationQuestion"
        If UseMasterDatabase Then TableName &= "Master"

        Dim GetSQL As String = ""
        ' The base class's sort text is appended as it is, so it must be a complete order by
        ' clause. An empty result falls back to sorting by description.
        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then
            sortorder = "order by " & TableName & ".VisionObservationQuestionDsc"
        End If

        ' Filters refer to columns by table name, so the predicates the other lookups build must
        ' use the same table as LookupSQL.
        GetSQL = LookupSQL()
        If Predicate = "" Then
            GetSQL &= " where " & TableName & ".RecordDeleted = 0 " & sortorder
        Else
            GetSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortorder
        End If

        ' Try and perform a getVisionObservationQuestion
        Using dbc As New DatabaseConnection

            Using sqlc As New SqliteCommand(GetSQL, dbc.Connection)

                With sqlc

                    Try

                        .CommandType = CommandType.Text

                        ' Each row goes through ReadLookup, so a row whose Guid text cannot be
                        ' parsed raises an error, ends the read, and leaves ModelList unset.
                        Using sdr0 As SqliteDataReader = Await .ExecuteReaderAsync
                            While sdr0.Read
                                ModelList.Add(ReadLookup(sdr0))
                            End While
                        End Using

                        ' ModelList is assigned only after every row has been read, so a failure
                        ' never hands back a partial list.
                        Result.ModelList = ModelList

                    Catch ex As Exception
                        Result.Success = False
                        Result.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlc)
                    End Try

                End With

            End Using

        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Filters on the key, then takes the first match. Model is Nothing when no row matches or the
    ''' row is marked deleted. The Guid is formatted in its default hyphenated form, which matches
    ''' the text that the sync upsert stores.
    ''' </summary>
    Public Async Function VisionObservationQuestionLookupItemAsync(ByVal VisionObservationQuestion As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationQuestionModel))
        Dim Result As ServerLKModelReplyContext(Of LKVisionObservationQuestionModel)

        Result = New ServerLKModelReplyContext(Of LKVisionObservationQuestionModel)

        Dim TableName As String = If(UseMasterDatabase, "tblVisionObservationQuestionMaster", "tblVisionObservationQuestion")

        Dim getLookupResult As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel) = Await VisionObservationQuestionLookupAsync(String.Format(TableName & ".VisionObservationQuestion = '{0}'", VisionObservationQuestion))
        If getLookupResult.Success Then
            ' FirstOrDefault means a key stored twice would still yield just one model, with no
            ' error.
            Result.Model = getLookupResult.ModelList.FirstOrDefault
        Else
            ' Copies the inner lookup's error context into this single-item reply, leaving Model
            ' unset.
            Result.SetError(getLookupResult.ErrorContext, "")
        End If

        Return Result
    End Function

#End Region

#Region " VisionObservationQuestionByVisionObservationCategory Lookup Functions "

    ''' <summary>
    ''' Uses the list lookup with a category predicate, so the deleted filter and the sort order
    ''' still apply. The Guid is compared as text in its default format.
    ''' </summary>
    Public Async Function VisionObservationQuestionLookupByVisionObservationCategoryAsync(ByVal VisionObservationCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel))

        ' We need a table name
        Dim TableName As String = If(UseMasterDatabase, "tblVisionObservationQuestionMaster", "tblVisionObservationQuestion")

        Return Await VisionObservationQuestionLookupAsync(String.Format("{0}.VisionObservationCategory = '{1}'", TableName, VisionObservationCategory))

    End Function

#End Region

#Region " Model Get Functions "



    ''' <summary>
    ''' Builds the query suffix for the base list request. Example with the defaults:
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", since Visual Basic formats the Boolean
    ''' as False or True.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionModel))

        Dim urlSuffix As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetModelListAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion/GetVisionObservationQuestionModelList", urlSuffix).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Suffix example: "VisionObservationQuestion=" followed by the Guid's hyphenated text, sent to
    ''' the base GetModelAsync with the short resource name.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionModelAsync(ByVal VisionObservationQuestion As Guid) As Task(Of ServerModelReplyContext(Of VisionObservationQuestionModel))

        Dim urlSuffix As String = String.Format("VisionObservationQuestion={0}", VisionObservationQuestion)

        Return Await GetModelAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion", urlSuffix).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same pattern keyed by category, calling a dedicated list endpoint instead of filtering
    ''' locally.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionModelListByVisionObservationCategoryAsync(ByVal VisionObservationCategory As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionModel))

        Dim urlSuffix As String = String.Format("VisionObservationCategory={0}", VisionObservationCategory)

        Return Await GetModelListAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion/GetVisionObservationQuestionModelListByVisionObservationCategory", urlSuffix).ConfigureAwait(False)

    End Function

#End Region

#Region " Update VisionObservationQuestion Function "

    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success, so a failed send leaves the
    ''' model marked as changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionModelAsync(VisionObservationQuestionModel As VisionObservationQuestionModel) As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext

        Result = Await UpdateModelAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion", VisionObservationQuestionModel).ConfigureAwait(False)
        If Result.Success Then
            VisionObservationQuestionModel.AcceptAllChanges()
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. An empty input list skips the
    ''' server and returns a default reply. A non-empty list with no changed models still calls the
    ''' server with an empty list.
    ''' </summary>
    Public Async Function UpdateVisionObservationQuestionModelListAsync(VisionObservationQuestionModels As List(Of VisionObservationQuestionModel)) As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext

        If VisionObservationQuestionModels.Count > 0 Then

            ' lets filter the ones to send to the server pending the require update type
            Dim newData = VisionObservationQuestionModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted)

            ' The filtered query is turned into a list once, so the same objects are sent and then
            ' have their changes accepted, without running the Where filter twice.
            Dim DataAsList As List(Of VisionObservationQuestionModel) = newData.ToList

            Result = Await UpdateModelListAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion", DataAsList).ConfigureAwait(False)
            If Result.Success Then
                ' Accept changes on all those sent to the server
                For Each item0 As VisionObservationQuestionModel In DataAsList
                    ' Clears the change state only on the models that were sent. Models that were
                    ' filtered out are left untouched.
                    item0.AcceptAllChanges()
                Next
            End If

        Else
            Result = New ServerReplyContext
        End If


        Return Result
    End Function

#End Region

#Region " Get Tp Sync Functions "

    ''' <summary>
    ''' Passes every sync-paging argument through unchanged to the base GetToSyncAsync, naming the
    ''' resource "VisionObservationQuestion". The rows it returns are what the local upsert methods
    ''' would typically be fed.
    ''' </summary>
    Public Async Function GetVisionObservationQuestionToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionObservationQuestionModel))

        Return Await Me.GetToSyncAsync(Of VisionObservationQuestionModel)("VisionObservationQuestion", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

#End Region

End Class
