' Removes prospectus item rows and reads them back as lookup models. Deletes work on one guid or a
' list of guids: either the row is removed outright or it is flagged with RecordDeleted = 1.
' Lookups only return rows that are not flagged. When UseMasterDatabase is set, every method
' switches to the Master variant of the table. Each method opens its own DatabaseConnection and
' returns errors in its reply context rather than throwing them, and the single-item lookup reuses
' the list lookup with a predicate.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.Interfaces

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' RecordInSync picks the action: True removes the row, False only sets RecordDeleted = 1 and
    ''' keeps the row.
    ''' </summary>
    Public Async Function DeleteProspectusItemToSyncAsync(RecordInSync As Boolean, ProspectusItem As Guid) As Task(Of ServerReplyContext)
        Dim rm As New ServerReplyContext
        'first, delete any ProspectusItem records that have the given ProspectusItem
        Dim SQLDelete As String
        Dim TableName As String = "tblProspectusItem"
        ' For example, "tblProspectusItem" becomes "tblProspectusItemMaster" when the master
        ' database is in use.
        If UseMasterDatabase Then TableName &= "Master"
        If RecordInSync Then
            SQLDelete = "Delete from " & TableName & " where [ProspectusItem] = @ProspectusItem"
        Else
            SQLDelete = "Update " & TableName & " Set RecordDeleted = 1 where [ProspectusItem] = @ProspectusItem"
        End If

        Using cn As New DatabaseConnection

            Using tran = cn.Connection.BeginTransaction(True)

                ' Both branches run the same steps and differ only in the SQLDelete text chosen
                ' above.
                If RecordInSync Then
                    'Delete Item records
                    Using cmd As New SqliteCommand(SQLDelete, cn.Connection, tran)

                        Try
                            cmd.CommandType = Data.CommandType.Text

                            ' The guid is bound as its Guid.ToString text, the lowercase
                            ' hyphenated form, so the column is compared as text in that format.
                            cmd.Parameters.AddWithValue("@ProspectusItem", ProspectusItem.ToString)
                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ' Exceptions are caught here and stored in rm, and the command text is
                            ' attached so the failing statement can be seen in diagnostics.
                            rm.Success = False
                            rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try

                    End Using
                Else
                    'delete Item Records
                    Using cmd As New SqliteCommand(SQLDelete, cn.Connection, tran)

                        Try
                            cmd.CommandType = Data.CommandType.Text

                            cmd.Parameters.AddWithValue("@ProspectusItem", ProspectusItem.ToString)
                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rm.Success = False
                            rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try

                    End Using

                End If

                tran.Commit()

            End Using

        End Using

        Return rm

    End Function

    ''' <summary>
    ''' This works like DeleteProspectusItemToSyncAsync, but matches a whole list of guids in a
    ''' single statement.
    ''' </summary>
    Public Async Function DeleteProspectusItemListToSyncAsync(RecordInSync As Boolean, syncProspectusItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rm As New ServerReplyContext
        'first, delete any ProspectusItem records that have the given ProspectusItem
        Dim SQLDelete As String
        Dim TableName As String = "tblProspectusItem"
        If UseMasterDatabase Then TableName &= "Master"

        'create list filter
        Dim codeString As String = ""
        ' This builds the IN list text: two guids give 'guid1','guid2', and an empty list leaves
        ' the parentheses empty.
        For Each dupcode In syncProspectusItemGuids
            ' A comma is added only before the second and later items, so the list has no trailing
            ' comma.
            If codeString <> "" Then
                codeString &= ","
            End If
            codeString &= "'" & dupcode.ToString & "'"
        Next

        If RecordInSync Then
            SQLDelete = "Delete from " & TableName & " where [ProspectusItem] In (" & codeString & ")"
        Else
            SQLDelete = "Update " & TableName & " Set RecordDeleted = 1 where [ProspectusItem] In (" & codeString & ")"
        End If

        Using cn As New DatabaseConnection

            Using tran = cn.Connection.BeginTransaction(True)

                ' No parameters are bound here because the guids are already written into the SQL
                ' text.
                If RecordInSync Then
                    'Delete Item records
                    Using cmd As New SqliteCommand(SQLDelete, cn.Connection, tran)

                        Try
                            cmd.CommandType = Data.CommandType.Text

                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rm.Success = False
                            rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try

                    End Using
                Else
                    'delete Item Records
                    Using cmd As New SqliteCommand(SQLDelete, cn.Connection, tran)

                        Try
                            cmd.CommandType = Data.CommandType.Text

                            Await cmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            rm.Success = False
                            rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try

                    End Using

                End If

                tran.Commit()

            End Using

        End Using

        Return rm

    End Function

    ''' <summary>
    ''' Predicate is raw SQL placed into the where clause, and rows with RecordDeleted set are
    ''' always excluded.
    ''' </summary>
    Public Async Function ProspectusItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKProspectusItemModel))
        Dim rm As New ServerLKModelListReplyContext(Of Models.LKProspectusItemModel)
        Dim lst As New List(Of Models.LKProspectusItemModel)
        'Load Models.LKProspectusItemModel
        Dim TableName As String = "tblProspectusItem"
        If UseMasterDatabase Then TableName &= "Master"

        Dim SelectString As String = ""

        'build select 
        Dim Sortorder As String = GetLookupListSortOrder()
        ' If GetLookupListSortOrder returns an empty string, the results are sorted by the
        ' Prospectus column instead.
        If Sortorder = "" Then Sortorder = "order by " & TableName & ".Prospectus"

        ' LookupSQL supplies the select and from part, and the where clause and sort order are
        ' appended after it.
        SelectString = LookupSQL()

        'add delete check
        If Predicate = "" Then
            SelectString = SelectString & " where " & TableName & ".RecordDeleted = 0 " & Sortorder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the delete
            ' check, e.g. "a or b" becomes "where (a or b) and tblProspectusItem.RecordDeleted = 0
            ' order by ...".
            SelectString = SelectString & " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & Sortorder
        End If

        Using cn As New DatabaseConnection

            Using cmd As New SqliteCommand(SelectString, cn.Connection)

                Try
                    cmd.CommandType = Data.CommandType.Text

                    ' ReadLookup turns each row into a model, and ModelList is assigned only after
                    ' every row has been read without error.
                    Using dr = Await cmd.ExecuteReaderAsync
                        While dr.Read
                            lst.Add(ReadLookup(dr))
                        End While
                    End Using

                    rm.ModelList = lst

                Catch ex As Exception
                    rm.Success = False
                    rm.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rm.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try

            End Using

        End Using

        Return rm

    End Function

    Public Async Function ProspectusItemLookupItemAsync(ProspectusItem As Guid) As Task(Of ServerLKModelReplyContext(Of Models.LKProspectusItemModel))
        Dim rm As New ServerLKModelReplyContext(Of Models.LKProspectusItemModel)
        'load the ProspectusItem from the database and load into the model
        Dim TableName As String = If(UseMasterDatabase, "tblProspectusItemMaster", "tblProspectusItem")

        ' The guid is written into the predicate as quoted text, e.g.
        ' tblProspectusItem.ProspectusItem = '<guid>', so rows flagged as deleted are filtered out
        ' just as in the list lookup.
        Dim c = Await ProspectusItemLookupAsync(String.Format(TableName & ".ProspectusItem = '{0}'", ProspectusItem))

        If c.Success Then
            ' FirstOrDefault gives Nothing when no undeleted row matches, so callers must check
            ' Model even when the call succeeds.
            rm.Model = c.ModelList.FirstOrDefault
        Else
            ' On failure, the list lookup's error context is passed on so the caller sees the
            ' original SQL error.
            rm.SetError(c.ErrorContext, "")
        End If

        Return rm

    End Function

End Class
