' Runs lookup queries against the event delegate table in the local SQLite database, each
' returning the rows that reference a given Guid through one column: InterestSource, Bursary1,
' Bursary2 or DiscountCodeID. All four methods follow the same path: check the local table with
' ValidateLocalTable, pick the normal or master table name, append a where clause and sort order
' to the base text from LookupSQL, bind the Guid as text, and turn each row into a model with
' ReadLookup. A failed validation or a failure while running the query comes back through the
' reply's Success flag and ErrorContext rather than as an exception. Every query runs on the
' connection held by LocalDatabase.LocalDatabaseConnection.
Imports Tortenix.Models
Imports Tortenix.Core

Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the rows whose InterestSource column matches the given Guid, skipping rows flagged
    ''' as deleted; UseMasterDatabase switches the query to the master copy of the table.
    ''' </summary>
    Public Async Function EventDelegateLookupByInterestSourceAsync(ByVal InterestSource As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))
        Dim moResponse = New ServerModelListReplyContext(Of LKEventDelegateModel)()
        Dim loResponse = Me.ValidateLocalTable(UseMasterDatabase)
        Dim lcTableName As String
        Dim lcSortOrder As String
        Dim lcLookupSQL As String

        ' When validation fails, no SQL is built or run; the reply carries the validation error
        ' and an empty list.
        If Not loResponse.Success Then
            moResponse.Success = False
            moResponse.ErrorContext = loResponse.ErrorContext

            Return moResponse
        End If
        lcTableName = "tblEventDelegate"
        ' The table name qualifies every column in the where and default order clauses, so it must
        ' agree with the table used by LookupSQL for the same flag. For example, with the flag
        ' set, the where clause reads tblEventDelegateMaster.InterestSource = @InterestSource and
        ' tblEventDelegateMaster.RecordDeleted=0.
        If UseMasterDatabase Then lcTableName &= "Master"
        lcLookupSQL = ""
        lcSortOrder = Me.GetLookupListSortOrder()
        ' The sort text is appended as it stands, so a non-empty value from GetLookupListSortOrder
        ' must be a complete order by clause; an empty value falls back to ordering by EventID.
        If lcSortOrder = "" Then lcSortOrder = "order by " & lcTableName & ".EventID"
        lcLookupSQL = Me.LookupSQL(UseMasterDatabase)
        ' The clause starts with a space and is appended directly to the base query, so the text
        ' from LookupSQL must be able to take a trailing where clause.
        lcLookupSQL &= " where " & lcTableName & ".InterestSource = @InterestSource and " & lcTableName & ".RecordDeleted=0 " & lcSortOrder

        Using oCommand As New SqliteCommand(lcLookupSQL, LocalDatabase.LocalDatabaseConnection)
            ' The Guid is bound as its standard hyphenated lowercase text, so only rows that store
            ' the column in that same text form will match.
            oCommand.Parameters.AddWithValue("@InterestSource", InterestSource.ToString())
            Try
                oCommand.CommandType = System.Data.CommandType.Text
                Using reader As Microsoft.Data.Sqlite.SqliteDataReader = Await oCommand.ExecuteReaderAsync
                    ' Rows are added in the order the query returns them; if nothing matches, the
                    ' reply comes back with an empty ModelList and Success untouched.
                    Do While reader.Read()
                        moResponse.ModelList.Add(ReadLookup(reader))
                    Loop
                End Using
                Return moResponse

            Catch ex As System.Exception
                moResponse.Success = False
                ' Any rows read before the exception stay in ModelList, so callers should check
                ' Success before using the list.
                moResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' The error also records a description of the failing command, including its SQL
                ' and parameters, for diagnosis.
                moResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCommand)

                Return moResponse
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Same lookup as the InterestSource version, but it matches on the Bursary1 column.
    ''' </summary>
    Public Async Function EventDelegateLookupByBursary1Async(ByVal Bursary1 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))
        Dim moResponse = New ServerModelListReplyContext(Of LKEventDelegateModel)()
        Dim loResponse = Me.ValidateLocalTable(UseMasterDatabase)
        Dim lcTableName As String
        Dim lcSortOrder As String
        Dim lcLookupSQL As String

        If Not loResponse.Success Then
            moResponse.Success = False
            moResponse.ErrorContext = loResponse.ErrorContext

            Return moResponse
        End If
        lcTableName = "tblEventDelegate"
        If UseMasterDatabase Then lcTableName &= "Master"
        lcLookupSQL = ""
        lcSortOrder = Me.GetLookupListSortOrder()
        If lcSortOrder = "" Then lcSortOrder = "order by " & lcTableName & ".EventID"
        lcLookupSQL = Me.LookupSQL(UseMasterDatabase)
        ' Only the filtered column and parameter name differ from the other lookups; the
        ' deleted-row filter and sort handling are the same.
        lcLookupSQL &= " where " & lcTableName & ".Bursary1 = @Bursary1 and " & lcTableName & ".RecordDeleted=0 " & lcSortOrder

        Using oCommand As New SqliteCommand(lcLookupSQL, LocalDatabase.LocalDatabaseConnection)
            ' The parameter name must match the @Bursary1 placeholder in the where clause, or the
            ' command fails and the error path is taken.
            oCommand.Parameters.AddWithValue("@Bursary1", Bursary1.ToString())
            Try
                oCommand.CommandType = System.Data.CommandType.Text
                Using reader As Microsoft.Data.Sqlite.SqliteDataReader = Await oCommand.ExecuteReaderAsync
                    Do While reader.Read()
                        moResponse.ModelList.Add(ReadLookup(reader))
                    Loop
                End Using
                Return moResponse

            Catch ex As System.Exception
                moResponse.Success = False
                moResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                moResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCommand)

                Return moResponse
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Same lookup again, matching on the Bursary2 column.
    ''' </summary>
    Public Async Function EventDelegateLookupByBursary2Async(ByVal Bursary2 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))
        Dim moResponse = New ServerModelListReplyContext(Of LKEventDelegateModel)()
        Dim loResponse = Me.ValidateLocalTable(UseMasterDatabase)
        Dim lcTableName As String
        Dim lcSortOrder As String
        Dim lcLookupSQL As String

        If Not loResponse.Success Then
            moResponse.Success = False
            moResponse.ErrorContext = loResponse.ErrorContext

            Return moResponse
        End If
        lcTableName = "tblEventDelegate"
        If UseMasterDatabase Then lcTableName &= "Master"
        lcLookupSQL = ""
        lcSortOrder = Me.GetLookupListSortOrder()
        If lcSortOrder = "" Then lcSortOrder = "order by " & lcTableName & ".EventID"
        lcLookupSQL = Me.LookupSQL(UseMasterDatabase)
        ' For example, with the default table and an empty custom sort, this produces where
        ' tblEventDelegate.Bursary2 = @Bursary2 and tblEventDelegate.RecordDeleted=0 order by
        ' tblEventDelegate.EventID.
        lcLookupSQL &= " where " & lcTableName & ".Bursary2 = @Bursary2 and " & lcTableName & ".RecordDeleted=0 " & lcSortOrder

        Using oCommand As New SqliteCommand(lcLookupSQL, LocalDatabase.LocalDatabaseConnection)
            oCommand.Parameters.AddWithValue("@Bursary2", Bursary2.ToString())
            Try
                oCommand.CommandType = System.Data.CommandType.Text
                Using reader As Microsoft.Data.Sqlite.SqliteDataReader = Await oCommand.ExecuteReaderAsync
                    Do While reader.Read()
                        moResponse.ModelList.Add(ReadLookup(reader))
                    Loop
                End Using
                Return moResponse

            Catch ex As System.Exception
                moResponse.Success = False
                moResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                moResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCommand)

                Return moResponse
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Same lookup again, returning the non-deleted rows whose DiscountCodeID matches the given
    ''' Guid.
    ''' </summary>
    Public Async Function EventDelegateLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))
        Dim moResponse = New ServerModelListReplyContext(Of LKEventDelegateModel)()
        Dim loResponse = Me.ValidateLocalTable(UseMasterDatabase)
        Dim lcTableName As String
        Dim lcSortOrder As String
        Dim lcLookupSQL As String

        If Not loResponse.Success Then
            moResponse.Success = False
            moResponse.ErrorContext = loResponse.ErrorContext

            Return moResponse
        End If
        lcTableName = "tblEventDelegate"
        If UseMasterDatabase Then lcTableName &= "Master"
        lcLookupSQL = ""
        lcSortOrder = Me.GetLookupListSortOrder()
        If lcSortOrder = "" Then lcSortOrder = "order by " & lcTableName & ".EventID"
        lcLookupSQL = Me.LookupSQL(UseMasterDatabase)
        ' RecordDeleted=0 keeps soft-deleted rows out of the lookup, just as in the other three
        ' methods.
        lcLookupSQL &= " where " & lcTableName & ".DiscountCodeID = @DiscountCodeID and " & lcTableName & ".RecordDeleted=0 " & lcSortOrder

        Using oCommand As New SqliteCommand(lcLookupSQL, LocalDatabase.LocalDatabaseConnection)
            oCommand.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString())
            Try
                oCommand.CommandType = System.Data.CommandType.Text
                Using reader As Microsoft.Data.Sqlite.SqliteDataReader = Await oCommand.ExecuteReaderAsync
                    Do While reader.Read()
                        moResponse.ModelList.Add(ReadLookup(reader))
                    Loop
                End Using
                Return moResponse

            Catch ex As System.Exception
                ' The error context names the current method from reflection, so each lookup's
                ' failures can be told apart even though their bodies are the same.
                moResponse.Success = False
                moResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                moResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCommand)

                Return moResponse
            End Try
        End Using

    End Function


End Class
