Imports System.Data

Imports Tortenix.Core
Imports Tortenix.Models

Imports Microsoft.Data.Sqlite

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

#Region " Lookups - Remission "

    ''' <summary>
    ''' Returns the invoice lines for one remission that are not marked deleted, read from the
    ''' master table when UseMasterDatabase is True. Failures while running the query come back
    ''' in Success and ErrorContext instead of being thrown.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByRemissionAsync(ByVal Remission As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)

        ' A table that fails validation ends the call before any SQL runs, and its error
        ' context is passed through.
        Dim LocalTableValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not LocalTableValidation.Success Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableValidation.ErrorContext
            Return Reply
        End If

        ' The where and default order clauses qualify columns with this name. It has to name
        ' the same table that LookupSQL builds for the same UseMasterDatabase flag.
        Dim TableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sql As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder

        ' An empty sort order falls back to TransID, so the list still comes back in a defined
        ' order.
        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".TransID"
        End If

        sql = Me.LookupSQL(UseMasterDatabase)

        ' Only fixed text and the sort order are concatenated here; the filter value enters
        ' only through the parameter. RecordDeleted=0 leaves out lines marked deleted, and the
        ' order clause must stay last.
        sql += " where " & TableName & ".Remission = @Remission and " & TableName & ".RecordDeleted=0 " & OrderBy

        Using LookupCmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try

                LookupCmd.CommandType = CommandType.Text
                ' The Guid is bound as its default lowercase, hyphenated 36-character text, so
                ' the Remission column must hold that exact form. A value stored in upper case
                ' or with braces will not match.
                LookupCmd.Parameters.AddWithValue("@Remission", Remission.ToString())
                Using rd As SqliteDataReader = Await LookupCmd.ExecuteReaderAsync
                    Do While rd.Read()
                        Reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using

            Catch ex As Exception
                ' Rows read before the failure stay in ModelList, so callers must check
                ' Success rather than the list count.
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                ' This is set after ErrorContext because it writes into the object
                ' GetErrorContext returns.
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCmd)
            End Try
        End Using

        Return Reply
    End Function

#End Region

#Region " Lookups - DiscountCodeID "

    ''' <summary>
    ''' This follows the remission lookup but filters on DiscountCodeID, and the Guid is bound
    ''' as text in the same way.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)

        Dim LocalTableValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not LocalTableValidation.Success Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableValidation.ErrorContext
            Return Reply
        End If

        Dim TableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sql As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".TransID"
        End If

        sql = Me.LookupSQL(UseMasterDatabase)

        sql += " where " & TableName & ".DiscountCodeID = @DiscountCodeID and " & TableName & ".RecordDeleted=0 " & OrderBy

        Using LookupCmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try

                LookupCmd.CommandType = CommandType.Text
                LookupCmd.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString())
                Using rd As SqliteDataReader = Await LookupCmd.ExecuteReaderAsync
                    Do While rd.Read()
                        Reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using

            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCmd)
            End Try
        End Using

        Return Reply
    End Function

#End Region

#Region " Lookups - CreatedBy "

    ''' <summary>
    ''' This follows the same pattern, filtered on the user in CreatedBy.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByCreatedByAsync(ByVal CreatedBy As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)

        Dim LocalTableValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not LocalTableValidation.Success Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableValidation.ErrorContext
            Return Reply
        End If

        Dim TableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sql As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".TransID"
        End If

        sql = Me.LookupSQL(UseMasterDatabase)

        sql += " where " & TableName & ".CreatedBy = @CreatedBy and " & TableName & ".RecordDeleted=0 " & OrderBy

        Using LookupCmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try

                LookupCmd.CommandType = CommandType.Text
                LookupCmd.Parameters.AddWithValue("@CreatedBy", CreatedBy.ToString())
                Using rd As SqliteDataReader = Await LookupCmd.ExecuteReaderAsync
                    Do While rd.Read()
                        Reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using

            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCmd)
            End Try
        End Using

        Return Reply
    End Function

#End Region

#Region " Lookups - AuthorisedBy "

    ''' <summary>
    ''' This follows the same pattern, filtered on the user in AuthorisedBy.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByAuthorisedByAsync(ByVal AuthorisedBy As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)

        Dim LocalTableValidation = Me.ValidateLocalTable(UseMasterDatabase)
        If Not LocalTableValidation.Success Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableValidation.ErrorContext
            Return Reply
        End If

        Dim TableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sql As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder

        If OrderBy = "" Then
            OrderBy = "order by " & TableName & ".TransID"
        End If

        sql = Me.LookupSQL(UseMasterDatabase)

        sql += " where " & TableName & ".AuthorisedBy = @AuthorisedBy and " & TableName & ".RecordDeleted=0 " & OrderBy

        Using LookupCmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try

                LookupCmd.CommandType = CommandType.Text
                LookupCmd.Parameters.AddWithValue("@AuthorisedBy", AuthorisedBy.ToString())
                Using rd As SqliteDataReader = Await LookupCmd.ExecuteReaderAsync
                    Do While rd.Read()
                        Reply.ModelList.Add(ReadLookup(rd))
                    Loop
                End Using

            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCmd)
            End Try
        End Using

        Return Reply
    End Function

#End Region

End Class
