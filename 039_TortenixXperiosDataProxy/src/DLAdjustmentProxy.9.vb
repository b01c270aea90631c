' Supplies lookup, list and count queries over DL adjustment records. The three lookup methods
' each pick the working table from UseMasterDatabase, build a filter on one Guid column qualified
' by that table name, and hand it to DLAdjustmentLookupAsync. The list method forwards paging
' options to a server route. The count runs SQLite directly and returns failures inside the reply
' rather than throwing.
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy

    Public Async Function DLAdjustmentLookupByCreatedByAsync(ByVal CreatedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        ' Both tables use the same columns, so only the table name changes between master and
        ' local mode.
        Dim workingTable = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")
        ' The Guid goes in quoted, in its default hyphenated form, as filter text for
        ' DLAdjustmentLookupAsync.
        Return Await DLAdjustmentLookupAsync($"{workingTable}.CreatedBy = '{CreatedBy}'")
    End Function

    Public Async Function DLAdjustmentLookupByAuthorisedByAsync(ByVal AuthorisedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim workingTable = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")
        Return Await DLAdjustmentLookupAsync($"{workingTable}.AuthorisedBy = '{AuthorisedBy}'")
    End Function

    Public Async Function DLAdjustmentLookupByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))
        Dim workingTable = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")
        Return Await DLAdjustmentLookupAsync($"{workingTable}.VATCode = '{VATCode}'")
    End Function

#Region " GetModelList API "
    Public Async Function GetDLAdjustmentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        ' With the defaults this yields "IncludeArchive=False&Offset=0&Take=10000", because a
        ' Boolean interpolates as False or True.
        Dim QueryString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' context.
        Return Await GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelList", QueryString).ConfigureAwait(False)
    End Function
#End Region

#Region " Authorise API "
    Public Async Function SelectAuthoriseTaskCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))
        Dim reply As New ServerObjectReplyContext(Of Integer)
        Dim workingTable = If(UseMasterDatabase, "tblDLAdjustmentMaster", "tblDLAdjustment")
        ' Counts pending rows, meaning Status 'P', that are not soft-deleted.
        Dim strSQL As String = $"Select Count(*)	from {workingTable} 	where {workingTable}.Status='P' and {workingTable}.RecordDeleted = 0"
        Try
            Using dbx As New DatabaseConnection
                Using cmd As New SqliteCommand(strSQL, dbx.Connection)
                    Try
                        cmd.CommandType = CommandType.Text
                        ' Count(*) always returns one row, and CInt narrows SQLite's 64-bit
                        ' integer result.
                        reply.ReplyObject = CInt(Await cmd.ExecuteScalarAsync())
                        Return reply
                    Catch ex As Exception
                        ' Failures here carry the documented command text in
                        ' AdditionalInformation, to help find the failing SQL.
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        Return reply
                    End Try
                End Using
            End Using
        Catch ex As Exception
            ' Failures here have no command to document, so AdditionalInformation is left unset.
            reply.Success = False
            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString())
        End Try
        ' Reached only when opening the connection or building the command throws; the reply then
        ' goes back marked as failed, with the error context.
        Return reply
    End Function


#End Region

End Class
