Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

Partial Public Class CardScheduleLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Executes a lookup against the view based on the CardTransaction3FailedEmail value passed into the function.
    ''' </summary>
    ''' <param name="CardTransaction3FailedEmail">The CardTransaction3FailedEmail value to filter on.</param>
    ''' <param name="UseMasterDatabase">If the master database table set should be used (tblCardScheduleLineMaster vs. tblCardScheduleLine). The default is false.</param>
    ''' <returns cref="ServerModelListReplyContext(Of LKCardScheduleLineModel)">The records that match the CardTransaction3FailedEmail value.</returns>
    ''' <remarks>This function is used to retrieve the lookup values for a dropdownlist, listbox, or picklist. Errors are returned in the ErrorContext of the reply.</remarks>
    Public Async Function CardScheduleLineLookupByCardTransaction3FailedEmailAsync(CardTransaction3FailedEmail As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim returnValue As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        ' The table is checked before any SQL is built. On failure the validation's ErrorContext
        ' is returned and no query runs.
        Dim validateConfiguration = ValidateLocalTable(UseMasterDatabase)

        If Not validateConfiguration.Success Then
            returnValue.Success = False
            returnValue.ErrorContext = validateConfiguration.ErrorContext
            Return returnValue
        End If

        Dim tableName = "tblCardScheduleLine"
        ' With UseMasterDatabase the name becomes tblCardScheduleLineMaster. The same flag goes to
        ' LookupSQL so that the select and the RecordDeleted qualifier refer to one table set.
        If UseMasterDatabase Then tableName += "Master"
        Dim lookupSQL = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort falls back to ordering by CardSchedule. Without it the
        ' statement would end after RecordDeleted=0 with no defined order.
        If sortOrder = "" Then sortOrder = "order by CardSchedule"

        lookupSQL = LookupSQL(UseMasterDatabase)

        ' The filter column is left unqualified, but RecordDeleted is qualified with tableName, so
        ' that name must match a table that LookupSQL(UseMasterDatabase) selects from. The sort
        ' text is appended verbatim after the where clause, so any configured order must be a
        ' valid trailing clause.
        lookupSQL += " where CardTransaction3FailedEmail = @CardTransaction3FailedEmail and " + tableName + ".RecordDeleted=0 " + sortOrder

        Using dbCommand As New SqliteCommand(lookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try
                dbCommand.CommandType = CommandType.Text
                ' The Guid is bound as its text form (32 lower-case hex digits with hyphens), and
                ' SQLite compares it with the stored text, so rows only match when the column
                ' holds that same text.
                dbCommand.Parameters.AddWithValue("@CardTransaction3FailedEmail", CardTransaction3FailedEmail.ToString)
                Using dbDataReader As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                    ' When no rows match, ModelList stays empty and the reply keeps its initial
                    ' state. Callers get an empty list, not an error.
                    Do While dbDataReader.Read
                        returnValue.ModelList.Add(ReadLookup(dbDataReader))
                    Loop
                End Using

                ' Returning inside the Using still disposes the command and reader before the
                ' caller receives the reply.
                Return returnValue

            Catch ex As Exception
                returnValue.Success = False
                ' Inside an Async function GetCurrentMethod reports the compiler-generated state
                ' machine's MoveNext, not this public function's name.
                returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                ' This must come after GetErrorContext, which replaces ErrorContext. It attaches
                ' the failing command so the query appears alongside the error.
                returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                Return returnValue
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Executes a lookup against the view based on the CardTransaction4FailedEmail value passed into the function.
    ''' </summary>
    ''' <param name="CardTransaction4FailedEmail">The CardTransaction4FailedEmail value to filter on.</param>
    ''' <param name="UseMasterDatabase">If the master database table set should be used (tblCardScheduleLineMaster vs. tblCardScheduleLine). The default is false.</param>
    ''' <returns cref="ServerModelListReplyContext(Of LKCardScheduleLineModel)">The records that match the CardTransaction4FailedEmail value.</returns>
    ''' <remarks>This function is used to retrieve the lookup values for a dropdownlist, listbox, or picklist. Errors are returned in the ErrorContext of the reply.</remarks>
    Public Async Function CardScheduleLineLookupByCardTransaction4FailedEmailAsync(CardTransaction4FailedEmail As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim returnValue As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        Dim validateConfiguration = ValidateLocalTable(UseMasterDatabase)

        If Not validateConfiguration.Success Then
            returnValue.Success = False
            returnValue.ErrorContext = validateConfiguration.ErrorContext
            Return returnValue
        End If

        Dim tableName = "tblCardScheduleLine"
        If UseMasterDatabase Then tableName += "Master"
        Dim lookupSQL = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by CardSchedule"

        lookupSQL = LookupSQL(UseMasterDatabase)

        ' Same rules as the CardTransaction3FailedEmail lookup: the unqualified filter column and
        ' the tableName-qualified RecordDeleted must both resolve against the LookupSQL table set.
        lookupSQL += " where CardTransaction4FailedEmail = @CardTransaction4FailedEmail and " + tableName + ".RecordDeleted=0 " + sortOrder

        Using dbCommand As New SqliteCommand(lookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try
                dbCommand.CommandType = CommandType.Text
                ' The match is on the Guid's lower-case hyphenated text, as in the other e-mail
                ' lookups.
                dbCommand.Parameters.AddWithValue("@CardTransaction4FailedEmail", CardTransaction4FailedEmail.ToString)
                Using dbDataReader As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                    Do While dbDataReader.Read
                        returnValue.ModelList.Add(ReadLookup(dbDataReader))
                    Loop
                End Using

                Return returnValue

            Catch ex As Exception
                returnValue.Success = False
                returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                Return returnValue
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Executes a lookup against the view based on the CardTransactionSuccessEmail value passed into the function.
    ''' </summary>
    ''' <param name="CardTransactionSuccessEmail">The CardTransactionSuccessEmail value to filter on.</param>
    ''' <param name="UseMasterDatabase">If the master database table set should be used (tblCardScheduleLineMaster vs. tblCardScheduleLine). The default is false.</param>
    ''' <returns cref="ServerModelListReplyContext(Of LKCardScheduleLineModel)">The records that match the CardTransactionSuccessEmail value.</returns>
    ''' <remarks>This function is used to retrieve the lookup values for a dropdownlist, listbox, or picklist. Errors are returned in the ErrorContext of the reply.</remarks>
    Public Async Function CardScheduleLineLookupByCardTransactionSuccessEmailAsync(CardTransactionSuccessEmail As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim returnValue As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        Dim validateConfiguration = ValidateLocalTable(UseMasterDatabase)

        If Not validateConfiguration.Success Then
            returnValue.Success = False
            returnValue.ErrorContext = validateConfiguration.ErrorContext
            Return returnValue
        End If

        Dim tableName = "tblCardScheduleLine"
        If UseMasterDatabase Then tableName += "Master"
        Dim lookupSQL = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by CardSchedule"

        lookupSQL = LookupSQL(UseMasterDatabase)

        ' The where clause is built the same way as the two failed-email lookups, so any change to
        ' LookupSQL's table naming affects all three.
        lookupSQL += " where CardTransactionSuccessEmail = @CardTransactionSuccessEmail and " + tableName + ".RecordDeleted=0 " + sortOrder

        Using dbCommand As New SqliteCommand(lookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try
                dbCommand.CommandType = CommandType.Text
                ' The match is on the Guid's lower-case hyphenated text, as in the other e-mail
                ' lookups.
                dbCommand.Parameters.AddWithValue("@CardTransactionSuccessEmail", CardTransactionSuccessEmail.ToString)
                Using dbDataReader As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                    Do While dbDataReader.Read
                        returnValue.ModelList.Add(ReadLookup(dbDataReader))
                    Loop
                End Using

                Return returnValue

            Catch ex As Exception
                returnValue.Success = False
                returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                Return returnValue
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Executes a lookup against the view based on the due date passed into the function.
    ''' </summary>
    ''' <param name="DueDate">The due date to filter on.</param>
    ''' <param name="UseMasterDatabase">If the master database table set should be used (tblCardScheduleLineMaster vs. tblCardScheduleLine). The default is false.</param>
    ''' <returns cref="ServerModelListReplyContext(Of LKCardScheduleLineModel)">The records that match the due date.</returns>
    ''' <remarks>This function is used to retrieve the lookup values for a dropdownlist, listbox, or picklist. Errors are returned in the ErrorContext of the reply.</remarks>
    Public Async Function CardScheduleLineLookupByDueDateAsync(DueDate As DateTime, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim returnValue As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        Dim validateConfiguration = ValidateLocalTable(UseMasterDatabase)

        If Not validateConfiguration.Success Then
            returnValue.Success = False
            returnValue.ErrorContext = validateConfiguration.ErrorContext
            Return returnValue
        End If

        Dim tableName = "tblCardScheduleLine"
        If UseMasterDatabase Then tableName += "Master"
        Dim lookupSQL = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by CardSchedule"

        lookupSQL = LookupSQL(UseMasterDatabase)

        ' The parentheses keep the date test grouped, so clauses added later cannot change which
        ' rows RecordDeleted=0 applies to.
        lookupSQL += " where (DueDate = @DueDate) and " + tableName + ".RecordDeleted=0 " + sortOrder

        Using dbCommand As New SqliteCommand(lookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try
                dbCommand.CommandType = CommandType.Text
                ' The date is bound as DateTime.ToString text, which depends on the current
                ' culture and includes the time of day. A row matches only when DueDate is stored
                ' as exactly that text, time included.
                dbCommand.Parameters.AddWithValue("@DueDate", DueDate.ToString)
                Using dbDataReader As SqliteDataReader = Await dbCommand.ExecuteReaderAsync
                    Do While dbDataReader.Read
                        returnValue.ModelList.Add(ReadLookup(dbDataReader))
                    Loop
                End Using

                Return returnValue

            Catch ex As Exception
                returnValue.Success = False
                returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod().ToString)
                returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCommand)
                Return returnValue
            End Try
        End Using
    End Function


End Class
