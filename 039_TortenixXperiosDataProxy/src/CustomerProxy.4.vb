' Handles sync-driven removal of customers and lookup reads against a SQLite table that is
' tblCustomerMaster when UseMasterDatabase is set and tblCustomer otherwise. The delete methods
' either remove rows outright or soft-delete them by setting RecordDeleted = 1, depending on
' RecordInSync. Each runs in a transaction that is committed even when the command threw, and
' command errors are recorded in the reply rather than thrown. CustomerLookupAsync builds its
' query from LookupSQL, an optional predicate and a sort clause, then maps rows through
' ReadLookup. CustomerLookupItemAsync reuses it with a CustomerID predicate and returns the first
' match.
Imports System.Buffers
Imports System.Data.Common
Imports System.IO.Compression
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Threading.Tasks.Sources
Imports Azure
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class CustomerProxy
    Inherits TortenixBaseProxy
    Implements ICustomerProxy


#Region "Delete - Sync Updates"
    ''' <summary>
    ''' Delete a customer as a result of the sync
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="CustomerID"></param>
    ''' <returns></returns>
    Public Async Function DeleteCustomerToSyncAsync(RecordInSync As Boolean, CustomerID As Guid) As Task(Of ServerReplyContext)

        ' Only the catch blocks below mark this reply as failed, so callers must check Success
        ' rather than rely on an exception.
        Dim ReplyContext As New ServerReplyContext
        Dim strTable As String = "tblCustomer"

        ' Every method here repeats this switch, so all reads and deletes hit the same table.
        If UseMasterDatabase Then
            strTable &= "Master"
        End If

        Using cmDB As New DatabaseConnection

            ' The True argument requests a deferred SQLite transaction, so the write lock is taken
            ' only when the delete or update runs.
            Using sqlTranny = cmDB.Connection.BeginTransaction(True)

                ' When RecordInSync is true the row is physically removed; otherwise it is kept
                ' and flagged RecordDeleted = 1, which the lookup query filters out.
                If RecordInSync Then
                    Using sqlcmDelete As New SqliteCommand("Delete from " & strTable & " where [CustomerID] = @CustomerID", cmDB.Connection, sqlTranny)
                        sqlcmDelete.CommandType = CommandType.Text

                        Try
                            ' The Guid is bound as its string form, so the match is against the
                            ' text stored in CustomerID.
                            sqlcmDelete.Parameters.AddWithValue("@CustomerID", CustomerID.ToString)

                            Await sqlcmDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ReplyContext.Success = False
                            ' The error context records the method name, and DocumentSQLiteCommand
                            ' adds the command details; the exception is not rethrown.
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmDelete)
                        End Try
                    End Using
                Else
                    Using sqlcmUpdate As New SqliteCommand("Update " & strTable & " Set RecordDeleted = 1 where [CustomerID] = @CustomerID", cmDB.Connection, sqlTranny)
                        sqlcmUpdate.CommandType = CommandType.Text

                        Try
                            sqlcmUpdate.Parameters.AddWithValue("@CustomerID", CustomerID.ToString)

                            Await sqlcmUpdate.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmUpdate)
                        End Try
                    End Using

                End If

                ' Commit runs whether or not the command threw, because the catch above swallows
                ' the exception.
                sqlTranny.Commit()

            End Using
        End Using

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Delete a customer as a result of the sync
    ''' </summary>
    ''' <param name="RecordInSync"></param>
    ''' <param name="syncCustomerIDGuids"></param>
    ''' <returns></returns>
    Public Async Function DeleteCustomerListToSyncAsync(RecordInSync As Boolean, syncCustomerIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext
        Dim strTable As String = "tblCustomer"

        If UseMasterDatabase Then
            strTable &= "Master"
        End If

        ' Each Guid string is quoted and joined with commas, so two IDs produce 'id1','id2'; one
        ' statement then covers the whole list.
        Dim strCustomerList As String = ""
        For Each CustID In syncCustomerIDGuids
            If strCustomerList <> "" Then strCustomerList &= ","
            strCustomerList &= "'" & CustID.ToString & "'"
        Next

        Using cmDB As New DatabaseConnection

            Using sqlTranny = cmDB.Connection.BeginTransaction(True)

                Try

                    ' This is the same hard-delete versus soft-delete choice as in the
                    ' single-customer method, applied with an IN clause.
                    If RecordInSync Then
                        Using sqlcmDelete As New SqliteCommand("Delete from " & strTable & " where [CustomerID] In (" & strCustomerList & ")", cmDB.Connection, sqlTranny)
                            Try
                                sqlcmDelete.CommandType = CommandType.Text

                                Await sqlcmDelete.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmDelete)
                            End Try
                        End Using
                    Else
                        Using sqlcmUpdate As New SqliteCommand("Update " & strTable & " Set RecordDeleted = 1 where [CustomerID] In (" & strCustomerList & ")", cmDB.Connection, sqlTranny)
                            Try
                                sqlcmUpdate.CommandType = CommandType.Text

                                Await sqlcmUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmUpdate)
                            End Try
                        End Using

                    End If

                    sqlTranny.Commit()

                Catch
                    ' Exceptions not caught by the inner blocks, such as one from Commit, are
                    ' rethrown unchanged; the Finally block does nothing.
                    Throw
                Finally
                End Try

            End Using
        End Using

        Return ReplyContext

    End Function


#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Return the Lookup Data capture SQL statement
    ''' </summary>
    ''' <param name="Predicate"></param>
    ''' <returns></returns>
    Public Async Function CustomerLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCustomerModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKCustomerModel)
        Dim LookupList As New List(Of LKCustomerModel)


        Dim strTable As String = "tblCustomer"

        If UseMasterDatabase Then
            strTable &= "Master"
        End If

        Dim strSQL As String = ""

        'Apply the customised retrieve
        Dim strSortOrder As String = GetLookupListSortOrder()
        If strSortOrder = "" Then
            strSortOrder = "order by " & strTable & ".CustomerNo"
        End If

        ' LookupSQL supplies the select part, and the where clause added here always excludes
        ' soft-deleted rows. The predicate is wrapped in parentheses so an OR inside it cannot
        ' bypass that filter. For example, "A or B" becomes where (A or B) and
        ' tblCustomer.RecordDeleted = 0.
        strSQL = LookupSQL()
        If Predicate = "" Then
            strSQL &= " where " & strTable & ".RecordDeleted = 0 " & strSortOrder
        Else
            strSQL &= " where (" & Predicate & ") and " & strTable & ".RecordDeleted = 0 " & strSortOrder
        End If

        Using cmDB As New DatabaseConnection

            Using cmdSelect As New SqliteCommand(strSQL, cmDB.Connection)
                Try
                    cmdSelect.CommandType = CommandType.Text

                    Using Reader As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync

                        ' Rows are mapped by ReadLookup in query order, so the list keeps the sort
                        ' order chosen above.
                        Do While Reader.Read
                            LookupList.Add(ReadLookup(Reader))
                        Loop

                    End Using

                    ReplyContext.ModelList = LookupList

                    Return ReplyContext

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                    Return ReplyContext
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Get the lookup entry for a specific Customer
    ''' </summary>
    ''' <param name="CustomerID"></param>
    ''' <returns></returns>
    Public Async Function CustomerLookupItemAsync(CustomerID As Guid) As Task(Of ServerLKModelReplyContext(Of LKCustomerModel))

        Dim ReplyContext As New ServerLKModelReplyContext(Of LKCustomerModel)

        Dim strTable As String = If(UseMasterDatabase = True, "tblCustomerMaster", "tblCustomer")
        ' The list lookup is reused with an equality predicate on the table-qualified CustomerID,
        ' with the Guid string in quotes to match its stored text form.
        Dim Results = Await CustomerLookupAsync(String.Format(strTable & ".CustomerID = '{0}'", CustomerID))

        If Results.Success = True Then
            ' FirstOrDefault returns Nothing when no non-deleted row matches, so a missing or
            ' soft-deleted customer gives a successful reply with no Model.
            ReplyContext.Model = Results.ModelList.FirstOrDefault
        Else
            ' The lookup's error context is passed through to this reply, with an empty string as
            ' the second argument.
            ReplyContext.SetError(Results.ErrorContext, "")
        End If

        Return ReplyContext

    End Function

#End Region
End Class
