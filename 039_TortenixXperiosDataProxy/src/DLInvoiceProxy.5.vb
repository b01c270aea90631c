' Reads and removes invoice records held in a local SQLite table, and fetches one dashboard list
' from a remote endpoint. The table is tblDLInvoice, or tblDLInvoiceMaster when UseMasterDatabase
' is set. The single-item and academic-year lookups build a predicate and pass it to
' DLInvoiceLookupAsync, which adds the deleted-row filter and sort order and turns each row into a
' lookup model. Failures are caught and returned in the reply object as an error context that
' includes the command text; they are not thrown.
Imports System.Data.Common
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' When RecordInSync is true, the rows are physically deleted. Otherwise they are soft-deleted
    ''' by setting RecordDeleted to 1, which hides them from the lookups below.
    ''' </summary>
    Public Async Function DeleteDLInvoiceListToSyncAsync(RecordInSync As Boolean, syncTransIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)


        Dim response As New ServerReplyContext
        Dim TableName As String
        TableName = "tblDLInvoice"
        If (UseMasterDatabase) Then TableName += "Master"
        ' Builds a quoted, comma-separated list for the IN clause, so two GUIDs become 'a','b'. An
        ' empty list yields "In ()".
        Dim TransIDItems As String = ""
        For Each sId In syncTransIDGuids
            If (TransIDItems <> "") Then TransIDItems = TransIDItems + ","
            TransIDItems = TransIDItems + "'" + sId.ToString + "'"
        Next


        Using dbconn = New DatabaseConnection()
            Using trans = dbconn.Connection.BeginTransaction(True)
                If (RecordInSync) Then
                    Using dbCmd As New SqliteCommand("Delete from " + TableName + " where [TransID] In (" + TransIDItems + ")", dbconn.Connection, trans)
                        dbCmd.CommandType = System.Data.CommandType.Text
                        Try
                            Await dbCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' Catching the error here lets execution continue to the commit below,
                            ' so the reply reports the failure instead of throwing.
                            response.Success = False
                            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCmd)
                        End Try
                    End Using
                Else
                    Using dbCmd As New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [TransID] In (" + TransIDItems + ")", dbconn.Connection, trans)
                        dbCmd.CommandType = System.Data.CommandType.Text
                        Try
                            Await dbCmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            response.Success = False
                            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCmd)
                        End Try
                    End Using
                End If
                ' The commit runs after either branch, including after a caught failure.
                trans.Commit()
            End Using
        End Using
        Return response

    End Function

#Region "Special Functions"
    ''' <summary>
    ''' Predicate is raw SQL placed into the WHERE clause, so callers must qualify columns with the
    ''' table name that matches UseMasterDatabase.
    ''' </summary>
    Public Async Function DLInvoiceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim response As New ServerLKModelListReplyContext(Of LKDLInvoiceModel)
        Dim resultList As New List(Of LKDLInvoiceModel)
        Dim TableName = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")

        Dim commandText As String = ""
        Dim orderClause As String = GetLookupListSortOrder()
        ' Falls back to TransNo order when GetLookupListSortOrder returns no clause.
        If orderClause = "" Then orderClause = "order by " + TableName + ".TransNo"
        commandText = LookupSQL()
        If (Predicate = "") Then
            commandText = commandText + " where " + TableName + ".RecordDeleted = 0 " + orderClause
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' RecordDeleted = 0 filter.
            commandText = commandText + " where (" + Predicate + ") and " + TableName + ".RecordDeleted = 0 " + orderClause
        End If

        Using dbconn = New DatabaseConnection()
            Using dbCmd As New SqliteCommand(commandText, dbconn.Connection)
                Try
                    dbCmd.CommandType = System.Data.CommandType.Text
                    Using reader As SqliteDataReader = Await dbCmd.ExecuteReaderAsync
                        While reader.Read
                            ' ReadLookup maps one row at a time; the whole result is buffered
                            ' before it is returned.
                            resultList.Add(ReadLookup(reader))
                        End While
                    End Using
                    response.ModelList = resultList
                    Return response
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbCmd)
                    Return response
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Unlike the lookups, this calls a remote endpoint through GetModelListAsync rather than the
    ''' local table, passing the debtor GUID as the query string "Debtor=&lt;guid&gt;".
    ''' </summary>
    Public Async Function SelectDashboardDisplayByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_SelectDashboardDisplayByDebtorModel))
        Dim qs As String = $"Debtor={Debtor}"

        Return Await GetModelListAsync(Of DLInvoice_SelectDashboardDisplayByDebtorModel)(
            "DLInvoice/SelectDashboardDisplayByDebtor", qs
        ).ConfigureAwait(False)

    End Function


    Public Async Function DLInvoiceLookupItemAsync(TransID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLInvoiceModel))

        Dim response As New ServerLKModelReplyContext(Of LKDLInvoiceModel)
        Dim TableName = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        ' Reuses the list lookup with a TransID predicate, so deleted rows are excluded here too.
        Dim sr = Await DLInvoiceLookupAsync(String.Format(TableName + ".TransID = '{0}'", TransID))
        If sr.Success Then
            ' FirstOrDefault gives Nothing when no row matches, so a successful reply can carry no
            ' model.
            response.Model = sr.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into this single-item reply.
            response.SetError(sr.ErrorContext, "")
        End If
        Return response

    End Function

    Public Async Function DLInvoiceLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceModel))

        Dim response As ServerLKModelListReplyContext(Of LKDLInvoiceModel)
        Dim TableName = If(UseMasterDatabase, "tblDLInvoiceMaster", "tblDLInvoice")
        ' The reply from the list lookup is returned unchanged, including any error context.
        response = Await DLInvoiceLookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))

        Return response

    End Function


#End Region

End Class
