' Reads group-member lookup rows from the local SQLite connection, filtered on one Guid column
' (subject, booker, debtor or invoice transaction), and returns them as a list of
' LKGroupMemberModel. Each of the four methods follows the same path. It checks the target table
' with ValidateLocalTable, then appends a where clause and a sort order to the shared select text
' from LookupSQL. It then runs the command and turns each row into a model with ReadLookup. The
' UseMasterDatabase flag goes to both ValidateLocalTable and LookupSQL, and the where clause names
' the table it picks. Exceptions raised while running or reading the query are caught and returned
' in the reply's Success and ErrorContext.
Imports Microsoft.Data.Sqlite
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Reflection
Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns each row whose Subject equals the given Guid and whose RecordDeleted is 0. When no
    ''' row matches, the list stays empty and no error is set.
    ''' </summary>
    Public Async Function GroupMemberLookupBySubjectAsync(Subject As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim ReturnObject As New ServerModelListReplyContext(Of LKGroupMemberModel)
        ' If the table check fails, the method returns at once with the validation's error
        ' context, and no SQL is built or run.
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ValidateReply.ErrorContext
            Return ReturnObject
        End If

        Dim TableName As String = "tblGroupMember"
        ' With UseMasterDatabase set, the name becomes tblGroupMemberMaster, so the filter and
        ' default sort below refer to the same table as the select from LookupSQL.
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        Dim SQLCommand As String = ""

        ' Whatever GetLookupListSortOrder returns is appended unchanged after the filter, so a
        ' non-empty value has to be a complete clause starting with order by. Only an empty string
        ' falls back to ordering by GroupID.
        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " + TableName + ".GroupID"
        End If

        SQLCommand = LookupSQL(UseMasterDatabase)
        ' String.Format writes the Guid into {0} in its default 36-character lowercase form with
        ' hyphens, inside single quotes, so it reaches SQLite as a string literal. With the master
        ' table and no custom sort, the tail reads: where tblGroupMemberMaster.Subject = '...' and
        ' tblGroupMemberMaster.RecordDeleted=0 order by tblGroupMemberMaster.GroupID.
        SQLCommand = SQLCommand + " where " + TableName + ".Subject = '{0}' and " + TableName + ".RecordDeleted=0 " + SortOrder

        ' -- Execute the reader.
        Using SQLloadQuery As New SqliteCommand(String.Format(SQLCommand, Subject), LocalDatabase.LocalDatabaseConnection)
            Try

                SQLloadQuery.CommandType = CommandType.Text
                ' The reader is disposed by its Using block before the reply is returned, so each
                ' row is copied into a model while the reader is open, and the reply keeps no link
                ' to it.
                Using Reader = Await SQLloadQuery.ExecuteReaderAsync
                    While Reader.Read
                        ' ReadLookup is called through the class name and maps the current row to
                        ' one model. The list keeps the order produced by the SQL sort.
                        ReturnObject.ModelList.Add(GroupMemberProxy.ReadLookup(Reader))
                    End While
                End Using
                Return ReturnObject
            Catch ex As Exception
                ' Any exception from executing or reading lands here. Rows already added stay in
                ' ModelList, so a caller has to check Success before trusting the list.
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The failing command is still in scope inside the Using, so its text and settings
                ' are attached to the error as extra detail.
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLloadQuery)
                Return ReturnObject
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Follows the same steps as the subject lookup, but matches on the Booker column.
    ''' </summary>
    Public Async Function GroupMemberLookupByBookerAsync(Booker As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim ReturnObject As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ValidateReply.ErrorContext
            Return ReturnObject
        End If

        Dim TableName As String = "tblGroupMember"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        Dim SQLCommand As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            ' The default order by GroupID puts members of the same group next to each other in
            ' the result.
            SortOrder = "order by " + TableName + ".GroupID"
        End If

        SQLCommand = LookupSQL(UseMasterDatabase)
        SQLCommand = SQLCommand + " where " + TableName + ".Booker = '{0}' and " + TableName + ".RecordDeleted=0 " + SortOrder

        ' -- Execute the reader.
        Using SQLloadQuery As New SqliteCommand(String.Format(SQLCommand, Booker), LocalDatabase.LocalDatabaseConnection)
            Try

                SQLloadQuery.CommandType = CommandType.Text
                Using Reader = Await SQLloadQuery.ExecuteReaderAsync
                    While Reader.Read
                        ReturnObject.ModelList.Add(GroupMemberProxy.ReadLookup(Reader))
                    End While
                End Using
                Return ReturnObject
            Catch ex As Exception
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLloadQuery)
                Return ReturnObject
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Follows the same steps as the subject lookup, but matches on the Debtor column.
    ''' </summary>
    Public Async Function GroupMemberLookupByDebtorAsync(Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim ReturnObject As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ValidateReply.ErrorContext
            Return ReturnObject
        End If

        Dim TableName As String = "tblGroupMember"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        Dim SQLCommand As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " + TableName + ".GroupID"
        End If

        SQLCommand = LookupSQL(UseMasterDatabase)
        ' Deleted rows are excluded here just as in the other lookups, so a debtor whose rows all
        ' have RecordDeleted set yields an empty list, not an error.
        SQLCommand = SQLCommand + " where " + TableName + ".Debtor = '{0}' and " + TableName + ".RecordDeleted=0 " + SortOrder

        ' -- Execute the reader.
        Using SQLloadQuery As New SqliteCommand(String.Format(SQLCommand, Debtor), LocalDatabase.LocalDatabaseConnection)
            Try

                SQLloadQuery.CommandType = CommandType.Text
                Using Reader = Await SQLloadQuery.ExecuteReaderAsync
                    While Reader.Read
                        ReturnObject.ModelList.Add(GroupMemberProxy.ReadLookup(Reader))
                    End While
                End Using
                Return ReturnObject
            Catch ex As Exception
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLloadQuery)
                Return ReturnObject
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Follows the same steps as the subject lookup, but matches on the InvoiceTransID column.
    ''' Several members can share one invoice transaction, so the list may hold more than one row.
    ''' </summary>
    Public Async Function GroupMemberLookupByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim ReturnObject As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success = False Then
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ValidateReply.ErrorContext
            Return ReturnObject
        End If

        Dim TableName As String = "tblGroupMember"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        Dim SQLCommand As String = ""

        Dim SortOrder = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " + TableName + ".GroupID"
        End If

        SQLCommand = LookupSQL(UseMasterDatabase)
        SQLCommand = SQLCommand + " where " + TableName + ".InvoiceTransID = '{0}' and " + TableName + ".RecordDeleted=0 " + SortOrder

        ' -- Execute the reader.
        Using SQLloadQuery As New SqliteCommand(String.Format(SQLCommand, InvoiceTransID), LocalDatabase.LocalDatabaseConnection)
            Try

                SQLloadQuery.CommandType = CommandType.Text
                Using Reader = Await SQLloadQuery.ExecuteReaderAsync
                    While Reader.Read
                        ReturnObject.ModelList.Add(GroupMemberProxy.ReadLookup(Reader))
                    End While
                End Using
                ' Success is not set on this path, so the reply carries whatever value
                ' ServerModelListReplyContext starts with.
                Return ReturnObject
            Catch ex As Exception
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLloadQuery)
                Return ReturnObject
            End Try
        End Using
    End Function

End Class
