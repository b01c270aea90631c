' Fetches group lookup rows from the local SQLite database, filtered by either a ledger code or a
' VAT code. Both methods follow the same path: they validate the local table, build the query from
' LookupSQL plus a filter and a sort order, and map each row through ReadLookup into the reply's
' model list. They run on LocalDatabase.LocalDatabaseConnection, and UseMasterDatabase switches
' both the validation and the table queried. Failures are never thrown to the caller; they come
' back in the reply's ErrorContext.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    Public Async Function GroupLookupByLedgerCodeAsync(LedgerCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
        Dim ThisReply As New ServerModelListReplyContext(Of LKGroupModel)
        ' If validation fails, the reply carries the validation error and no query is run.
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResponse.Success = False Then
            ThisReply.Success = False
            ThisReply.ErrorContext = ValidateResponse.ErrorContext
            Return ThisReply
        End If

        Dim TableName As String = "tblGroup"
        ' With UseMasterDatabase set, the name becomes "tblGroupMaster", so the RecordDeleted
        ' filter matches the table LookupSQL selects from.
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim SQLText As String = ""
        Dim TheSortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort order falls back to sorting by description.
        If TheSortOrder = "" Then
            TheSortOrder = "order by GroupDsc"
        End If
        SQLText = LookupSQL(UseMasterDatabase)
        ' Only rows with RecordDeleted equal to 0 and the given ledger code are returned.
        SQLText &= " where LedgerCode = @LedgerCode and " & TableName & ".RecordDeleted=0 " & TheSortOrder

        Using Command As New SqliteCommand(SQLText, LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = Data.CommandType.Text
                ' The Guid is bound as its standard hyphenated text form, so stored codes must use
                ' the same text to match.
                Command.Parameters.AddWithValue("@LedgerCode", LedgerCode.ToString())
                Dim TheReader = Await Command.ExecuteReaderAsync
                Using TheReader
                    ' When no rows match, the reply still comes back with an empty ModelList.
                    Do While TheReader.Read
                        ThisReply.ModelList.Add(ReadLookup(TheReader))
                    Loop
                End Using
            Catch ex As Exception
                ThisReply.Success = False
                ThisReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                ' The command text and parameters are attached so the failing query can be seen in
                ' the error.
                ThisReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return ThisReply
    End Function

    ''' <summary>
    ''' Works the same way as GroupLookupByLedgerCodeAsync, but filters on VATCode.
    ''' </summary>
    Public Async Function GroupLookupByVATCodeAsync(VATCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
        Dim ThisReply As New ServerModelListReplyContext(Of LKGroupModel)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResponse.Success = False Then
            ThisReply.Success = False
            ThisReply.ErrorContext = ValidateResponse.ErrorContext
            Return ThisReply
        End If

        Dim TableName As String = "tblGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim SQLText As String = ""
        Dim TheSortOrder As String = GetLookupListSortOrder()
        If TheSortOrder = "" Then
            TheSortOrder = "order by GroupDsc"
        End If
        SQLText = LookupSQL(UseMasterDatabase)
        SQLText &= " where VATCode = @VATCode and " & TableName & ".RecordDeleted=0 " & TheSortOrder

        Using Command As New SqliteCommand(SQLText, LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = Data.CommandType.Text
                ' As with the ledger lookup, the VAT code is compared as a string.
                Command.Parameters.AddWithValue("@VATCode", VATCode.ToString())
                Dim TheReader = Await Command.ExecuteReaderAsync
                Using TheReader
                    Do While TheReader.Read
                        ThisReply.ModelList.Add(ReadLookup(TheReader))
                    Loop
                End Using
            Catch ex As Exception
                ThisReply.Success = False
                ThisReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                ThisReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return ThisReply
    End Function

End Class
