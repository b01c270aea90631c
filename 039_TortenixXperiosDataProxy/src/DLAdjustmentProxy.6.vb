' Deletes DLAdjustment rows by TransID, either one at a time or as a list, and reads lookup models
' through a filtered and ordered query. Each method picks its table from UseMasterDatabase,
' appending "Master" to the base name when it is set. The delete methods run a hard DELETE when
' RecordInSync is true and otherwise set RecordDeleted = 1, each inside a transaction. The
' single-item lookup reuses the list lookup with a TransID predicate. Command failures are caught
' and reported through Success and ErrorContext on the returned reply rather than rethrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Removes one record by TransID; Success on the returned model is only set here when the
    ''' command throws, so otherwise it keeps whatever default ServerReplyContext gives it.
    ''' </summary>
    Public Async Function DeleteDLAdjustmentToSyncAsync(RecordInSync As Boolean, TransID As Guid) As Task(Of ServerReplyContext)

        Dim model As New ServerReplyContext
        Dim TableName As String = "tblDLAdjustment"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using localDB As New DatabaseConnection
            ' With Microsoft.Data.Sqlite, passing True requests a deferred transaction, so locks
            ' are taken at the first read or write rather than at BEGIN.
            Using dbTrans As SqliteTransaction = localDB.Connection.BeginTransaction(True)
                ' An in-sync record is physically deleted; otherwise it is only flagged so that it
                ' stays in the table with RecordDeleted = 1.
                If RecordInSync Then
                    Using RecordDeleteCommand As New SqliteCommand((("Delete from " & TableName) + " where [TransID] = @TransID"), localDB.Connection, dbTrans)

                        RecordDeleteCommand.CommandType =
                                   CommandType.Text

                        Try

                            ' The Guid is bound as its default string form, so stored TransID
                            ' values must use that same text format to match; the list method and
                            ' the item lookup format their Guids the same way.
                            RecordDeleteCommand.Parameters.AddWithValue("@TransID",
                                                                        TransID.ToString)
                            Await _
                                 RecordDeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception

                            model.Success = False
                            model.ErrorContext =
                                ProxyHelper.GetErrorContext(
                                ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ' The command text and parameters are attached to the error so the
                            ' failing SQL can be seen alongside the exception.
                            model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RecordDeleteCommand)

                        End Try

                    End Using

                Else
                    Using RecordDeactivateCommand As New SqliteCommand((("Update " & TableName) + " Set RecordDeleted = 1 where [TransID] = @TransID"), localDB.Connection, dbTrans)

                        RecordDeactivateCommand.CommandType =
                                   CommandType.Text

                        Try

                            RecordDeactivateCommand.Parameters.AddWithValue("@TransID",
                                                                            TransID.ToString)
                            Await _
                                RecordDeactivateCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            model.Success = False
                            model.ErrorContext =
                                ProxyHelper.GetErrorContext(
                                ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RecordDeactivateCommand)

                        End Try

                    End Using

                End If

                ' Commit runs after the Try/Catch whether or not the command threw, because the
                ' catch records the error without leaving the Using block.
                dbTrans.Commit()

            End Using

        End Using

        Return model

    End Function

    ''' <summary>
    ''' Same flow as the single-record delete, but it matches every TransID in the list with one IN
    ''' clause instead of one command per record.
    ''' </summary>
    Public Async Function DeleteDLAdjustmentListToSyncAsync(RecordInSync As Boolean,
                                                            syncTransIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim model As New ServerReplyContext
        Dim TableName As String = "tblDLAdjustment"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds the IN list text. For example, two Guids give "'g1','g2'", with a comma added
        ' only before the second and later items. An empty list leaves the string empty and
        ' produces "In ()", which SQLite accepts and which matches no rows.
        Dim syncTransIDs As String = ""
        For Each item In syncTransIDGuids

            If syncTransIDs <> "" Then syncTransIDs &= ","
            syncTransIDs &= "'" & item.ToString & "'"

        Next

        Using localDB As New DatabaseConnection
            Using dbTrans As SqliteTransaction = localDB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using RecordDeleteCommand As New SqliteCommand((("Delete from " & TableName) + " where [TransID] In (" & syncTransIDs & ")"), localDB.Connection, dbTrans)

                        RecordDeleteCommand.CommandType =
                                   CommandType.Text

                        Try

                            ' No parameters are added here because the quoted Guid strings are
                            ' already in the command text.
                            Await _
                                 RecordDeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception

                            model.Success = False
                            model.ErrorContext =
                                ProxyHelper.GetErrorContext(
                                ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RecordDeleteCommand)

                        End Try

                    End Using

                Else
                    Using RecordDeactivateCommand As New SqliteCommand((("Update " & TableName) + " Set RecordDeleted = 1 where [TransID] In (" & syncTransIDs & ")"), localDB.Connection, dbTrans)

                        RecordDeactivateCommand.CommandType =
                                   CommandType.Text

                        Try

                            Await _
                                RecordDeactivateCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            model.Success = False
                            model.ErrorContext =
                                ProxyHelper.GetErrorContext(
                                ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RecordDeactivateCommand)

                        End Try

                    End Using

                End If

                dbTrans.Commit()

            End Using

        End Using

        Return model

    End Function

    ''' <summary>
    ''' Returns all non-deleted lookup rows, optionally narrowed by a raw SQL predicate that is
    ''' inserted into the WHERE clause as is.
    ''' </summary>
    Public Async Function DLAdjustmentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLAdjustmentModel))

        Dim lookupList As New ServerLKModelListReplyContext(Of LKDLAdjustmentModel)
        Dim modelList As New List(Of LKDLAdjustmentModel)

        Dim TableName As String = "tblDLAdjustment"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim commandText As String = ""
        Dim order As String = GetLookupListSortOrder()
        ' When no sort order is configured, rows fall back to ordering by TransNo on the chosen
        ' table.
        If order = "" Then order = "order by " + TableName + ".TransNo"

        commandText = LookupSQL() 'Individual proxy to get get more info.

        If Predicate = "" Then
            ' The text appended here begins with " where", so the SQL returned by LookupSQL must
            ' end where a WHERE clause can follow.
            commandText &= " where " + TableName + ".RecordDeleted = 0 " + order
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' filter. For example, "a=1 or b=2" becomes "(a=1 or b=2) and ...RecordDeleted = 0".
            commandText &= " where (" + Predicate + ") and " + TableName + ".RecordDeleted = 0 " + order
        End If

        Using localDB As New DatabaseConnection
            Using LookupCommand As New SqliteCommand(commandText, localDB.Connection)

                Try

                    Dim reader As SqliteDataReader
                    LookupCommand.CommandType = CommandType.Text
                    reader = Await LookupCommand.ExecuteReaderAsync

                    Using reader
                        ' Each row is mapped by ReadLookup. If no rows match, ModelList is an
                        ' empty list rather than Nothing.
                        While reader.Read = True
                            modelList.Add(ReadLookup(reader))
                        End While
                    End Using

                    lookupList.ModelList = modelList
                    Return lookupList

                Catch ex As Exception
                    lookupList.Success = False
                    lookupList.ErrorContext =
                        ProxyHelper.GetErrorContext(
                        ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The catch returns the reply with the error instead of rethrowing, so callers
                    ' must check Success.
                    lookupList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)

                    Return lookupList

                End Try

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Looks up one record by routing a TransID predicate through DLAdjustmentLookupAsync, so the
    ''' same RecordDeleted filter and sort order apply.
    ''' </summary>
    Public Async Function DLAdjustmentLookupItemAsync(TransID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLAdjustmentModel))

        Dim Model As New ServerLKModelReplyContext(Of LKDLAdjustmentModel)
        Dim TableName As String

        If UseMasterDatabase Then
            TableName = "tblDLAdjustmentMaster"
        Else
            TableName = "tblDLAdjustment"
        End If

        ' String.Format uses the Guid's default string form, so the result is, for example,
        ' "tblDLAdjustment.TransID = '<guid>'".
        Dim LookupListModel As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await _
            DLAdjustmentLookupAsync(String.Format((TableName + ".TransID = '{0}'"), TransID))

        If LookupListModel.Success Then
            ' FirstOrDefault leaves Model.Model as Nothing when no row matches, while the reply
            ' still counts as successful.
            Model.Model = LookupListModel.ModelList.FirstOrDefault
        Else
            ' The list lookup's error context is copied across, so an item failure reports the
            ' same exception details.
            Model.SetError(LookupListModel.ErrorContext, "")
        End If

        Return Model
    End Function

End Class
