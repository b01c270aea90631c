' Four async lookups read contact rows from the local SQLite database, each filtering on different
' columns and returning them as LKContactModel items in a ServerModelListReplyContext. Every
' method follows the same sequence: ValidateLocalTable gates the call, the table name is chosen
' from UseMasterDatabase, the base SELECT from LookupSQL gets a WHERE clause and sort order
' appended, parameters are bound, and each row is mapped by ReadLookup. All of them run on the
' shared LocalDatabase.LocalDatabaseConnection. Exceptions raised while binding or reading are
' caught and reported through Success and ErrorContext rather than thrown.
Imports System.Reflection
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Both conditions must hold, so a correct ContactID paired with a different ContactName
    ''' returns an empty list rather than the record.
    ''' </summary>
    Public Async Function ContactLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))

        Dim ListReply As New ServerModelListReplyContext(Of LKContactModel)

        ' Validation runs before any SQL is built, so a failing table check returns at once with
        ' validation's ErrorContext and no query is issued.
        Dim validation = ValidateLocalTable(UseMasterDatabase)

        If Not validation.Success Then
            ListReply.Success = False
            ListReply.ErrorContext = validation.ErrorContext
            Return ListReply
        End If

        ' The table name only qualifies RecordDeleted and the default sort column; the base SELECT
        ' itself comes from LookupSQL(UseMasterDatabase).
        Dim TableName = "tblContact"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim LookupSQL As String = ""
        Dim ListSortOrder = Me.GetLookupListSortOrder

        ' An empty result from GetLookupListSortOrder means no custom order, so sorting falls back
        ' to ContactName; a non-empty value is appended verbatim and must carry its own "order
        ' by".
        If ListSortOrder = "" Then
            ListSortOrder = "order by " & TableName & ".ContactName"
        End If

        LookupSQL = Me.LookupSQL(UseMasterDatabase)

        ' With UseMasterDatabase True this appends " where (ContactName = @ContactName and
        ' ContactID = @ContactID) and tblContactMaster.RecordDeleted=0 order by
        ' tblContactMaster.ContactName".
        LookupSQL = LookupSQL & " where (ContactName = @ContactName and ContactID = @ContactID) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using cmd As New SqliteCommand(LookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = Data.CommandType.Text
                ' A Nothing name is bound as an empty string, so it matches only rows whose name
                ' is empty text, not rows holding NULL.
                cmd.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                ' The Guid is bound in its default lowercase, hyphenated text form, so a row
                ' matches only if its stored ID uses that same text.
                cmd.Parameters.AddWithValue("@ContactID", ContactID.ToString)
                Using dtrReader As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While dtrReader.Read
                        ' Rows are added in the order the query returns them, so the list keeps
                        ' the chosen sort order.
                        ListReply.ModelList.Add(ReadLookup(dtrReader))
                    End While

                End Using

            Catch ex As Exception
                ' Rows read before the exception stay in ModelList, so a failed reply can still
                ' hold a partial list.
                ListReply.Success = False
                ListReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The failing command is recorded via DocumentSQLiteCommand so the error can be
                ' traced to the exact statement and parameters.
                ListReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using

        ' The reply is returned on both success and failure, so callers must check Success before
        ' using ModelList.
        Return ListReply

    End Function

    ''' <summary>
    ''' PostCode is matched by exact equality; a partial code will not match.
    ''' </summary>
    Public Async Function ContactLookupByPostCodeAsync(ByVal PostCode As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))

        Dim ListReply As New ServerModelListReplyContext(Of LKContactModel)

        Dim validation = ValidateLocalTable(UseMasterDatabase)

        If Not validation.Success Then
            ListReply.Success = False
            ListReply.ErrorContext = validation.ErrorContext
            Return ListReply
        End If

        Dim TableName = "tblContact"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim LookupSQL As String = ""
        Dim ListSortOrder = Me.GetLookupListSortOrder

        If ListSortOrder = "" Then
            ListSortOrder = "order by " & TableName & ".ContactName"
        End If

        LookupSQL = Me.LookupSQL(UseMasterDatabase)

        ' Unlike the other filters, PostCode is unqualified and relies on the base query resolving
        ' it without ambiguity.
        LookupSQL = LookupSQL & " where (PostCode = @PostCode) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using cmd As New SqliteCommand(LookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = Data.CommandType.Text
                ' A Nothing post code is bound as an empty string, so it matches only rows with
                ' empty text, not NULL.
                cmd.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
                Using dtrReader As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While dtrReader.Read
                        ListReply.ModelList.Add(ReadLookup(dtrReader))
                    End While

                End Using

            Catch ex As Exception
                ListReply.Success = False
                ListReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ListReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using

        Return ListReply

    End Function

    ''' <summary>
    ''' Guid cannot be Nothing, so no fallback value is needed before binding.
    ''' </summary>
    Public Async Function ContactLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))

        Dim ListReply As New ServerModelListReplyContext(Of LKContactModel)

        Dim validation = ValidateLocalTable(UseMasterDatabase)

        If Not validation.Success Then
            ListReply.Success = False
            ListReply.ErrorContext = validation.ErrorContext
            Return ListReply
        End If

        Dim TableName = "tblContact"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim LookupSQL As String = ""
        Dim ListSortOrder = Me.GetLookupListSortOrder

        If ListSortOrder = "" Then
            ListSortOrder = "order by " & TableName & ".ContactName"
        End If

        LookupSQL = Me.LookupSQL(UseMasterDatabase)

        LookupSQL = LookupSQL & " where (ZendevioContactID = @ZendevioContactID) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using cmd As New SqliteCommand(LookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = Data.CommandType.Text
                ' The ID is bound as text, so the stored ZendevioContactID must use the same
                ' lowercase hyphenated form to match.
                cmd.Parameters.AddWithValue("@ZendevioContactID", ZendevioContactID.ToString)
                Using dtrReader As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While dtrReader.Read
                        ListReply.ModelList.Add(ReadLookup(dtrReader))
                    End While

                End Using

            Catch ex As Exception
                ListReply.Success = False
                ListReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ListReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using

        Return ListReply

    End Function

    ''' <summary>
    ''' Town is matched by exact equality, so different spelling or spacing finds no rows.
    ''' </summary>
    Public Async Function ContactLookupByTownAsync(ByVal Town As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))

        Dim ListReply As New ServerModelListReplyContext(Of LKContactModel)

        Dim validation = ValidateLocalTable(UseMasterDatabase)

        If Not validation.Success Then
            ListReply.Success = False
            ListReply.ErrorContext = validation.ErrorContext
            Return ListReply
        End If

        Dim TableName = "tblContact"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim LookupSQL As String = ""
        Dim ListSortOrder = Me.GetLookupListSortOrder

        If ListSortOrder = "" Then
            ListSortOrder = "order by " & TableName & ".ContactName"
        End If

        LookupSQL = Me.LookupSQL(UseMasterDatabase)

        ' Deleted rows are excluded by RecordDeleted=0 on the chosen table, the same rule every
        ' lookup here applies.
        LookupSQL = LookupSQL & " where (Town = @Town) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using cmd As New SqliteCommand(LookupSQL, LocalDatabase.LocalDatabaseConnection)
            Try

                cmd.CommandType = Data.CommandType.Text
                ' A Nothing town is bound as an empty string, matching only rows whose Town is
                ' empty text.
                cmd.Parameters.AddWithValue("@Town", If(Town, ""))
                Using dtrReader As SqliteDataReader = Await cmd.ExecuteReaderAsync

                    While dtrReader.Read
                        ListReply.ModelList.Add(ReadLookup(dtrReader))
                    End While

                End Using

            Catch ex As Exception
                ListReply.Success = False
                ListReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ListReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try

        End Using

        ' As with the other lookups, a failure still returns the reply with Success False and
        ' whatever rows were read first.
        Return ListReply

    End Function

End Class
