' Removes service-type rows or marks them as deleted for sync, and reads the rows that are not
' deleted as lookup models. Each method uses "tblServiceType", or "tblServiceTypeMaster" when
' UseMasterDatabase is set, so for a given proxy the deletes and the lookups act on the same
' table. The delete methods run one command inside a transaction and report failures through the
' reply context rather than throwing. The single-item lookup reuses the list lookup with a key
' predicate, so it only sees rows whose RecordDeleted is 0.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' A true RecordInSync removes the row outright, while false sets RecordDeleted = 1 and leaves
    ''' the row in the table. In both cases an exception is caught, and the reply carries the error
    ''' context along with a description of the failing command.
    ''' </summary>
    Public Async Function DeleteServiceTypeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ServiceType As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim replyContext As New ServerReplyContext
        Dim TableName = "tblServiceType"

        ' Appending to the base name gives "tblServiceTypeMaster", the same name that
        ' ServiceTypeLookupItemAsync picks directly.
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using db As New DatabaseConnection
            ' Microsoft.Data.Sqlite reads the True argument as a deferred transaction, so no lock
            ' is taken until the command first touches the database.
            Using tr As SqliteTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [ServiceType] = @ServiceType", db.Connection, tr)
                        Try
                            cmd.CommandType = CommandType.Text
                            ' The key is bound as Guid.ToString text, the lowercase hyphenated
                            ' form, so a row only matches if its column holds that same text.
                            cmd.Parameters.AddWithValue("@ServiceType", ServiceType.ToString)
                            Await cmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try

                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ServiceType] = @ServiceType", db.Connection, tr)
                        Try
                            cmd.CommandType = CommandType.Text
                            cmd.Parameters.AddWithValue("@ServiceType", ServiceType.ToString)
                            Await cmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try

                    End Using
                End If

                tr.Commit()

            End Using

        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' This has the same two modes as the single-key delete, but applies them to a whole set of
    ''' keys in one statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteServiceTypeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncServiceTypeGuids As List(Of Guid)) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim replyContext As New Tortenix.Xperios.Core.ServerReplyContext
        Dim TableName As String = "tblServiceType"

        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' The loop builds a quoted, comma-separated list. For example, Guids a and b give
        ' "'a','b'", which makes the clause "In ('a','b')". Each Guid is written with ToString, so
        ' it matches the text form the single-key delete binds.
        Dim selectionList As String = ""
        For Each s As Guid In syncServiceTypeGuids
            If selectionList <> "" Then selectionList = selectionList & ","
            selectionList = selectionList & "'" & s.ToString & "'"
        Next
        Using db As New DatabaseConnection
            Using tr As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & TableName & " where [ServiceType] In (" & selectionList & ")", db.Connection, tr)
                        Try
                            cmd.CommandType = CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = Tortenix.Xperios.Shared.DataProxy.ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ServiceType] In (" & selectionList & ")", db.Connection, tr)
                        Try
                            cmd.CommandType = CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = Tortenix.Xperios.Shared.DataProxy.ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                        End Try
                    End Using
                End If
                tr.Commit()
            End Using
        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' When Predicate is given, it is raw SQL placed in the WHERE clause and combined with the
    ''' RecordDeleted = 0 filter. The result holds only rows that are not soft-deleted, in lookup
    ''' sort order.
    ''' </summary>
    Public Async Function ServiceTypeLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKServiceTypeModel))
        Dim replyContext As New ServerLKModelListReplyContext(Of LKServiceTypeModel)
        Dim list As New List(Of LKServiceTypeModel)
        Dim TableName As String = "tblServiceType"
        Dim SQL As String = ""

        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' A sort order from GetLookupListSortOrder takes precedence. Ordering by ServiceTypeDsc is
        ' used only when that call returns an empty string.
        Dim orderBy As String = Me.GetLookupListSortOrder()

        If orderBy = "" Then
            orderBy = "order by " & TableName & ".ServiceTypeDsc"
        End If

        SQL = Me.LookupSQL()

        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & orderBy
        Else
            ' The parentheses stop an OR inside Predicate from escaping the deleted filter. For
            ' example, "a or b" becomes "(a or b) and tblServiceType.RecordDeleted = 0".
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & orderBy
        End If


        Using db As New DatabaseConnection()

            Using cmd As New SqliteCommand(SQL, db.Connection)

                Try

                    cmd.CommandType = CommandType.Text

                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        ' ReadLookup maps each row. ModelList is assigned only after the reader
                        ' loop ends, so an exception during reading leaves ModelList unset by this
                        ' method.
                        While rdr.Read()
                            list.Add(ServiceTypeProxy.ReadLookup(rdr))
                        End While
                    End Using

                    replyContext.ModelList = list

                    Return replyContext

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                    Return replyContext

                End Try

            End Using

        End Using

    End Function

    Public Async Function ServiceTypeLookupItemAsync(ByVal ServiceType As Guid) As Task(Of ServerLKModelReplyContext(Of LKServiceTypeModel))

        Dim replyContext As New ServerLKModelReplyContext(Of LKServiceTypeModel)

        Dim TableName = If(Me.UseMasterDatabase, "tblServiceTypeMaster", "tblServiceType")

        ' String.Format renders the Guid in its default ToString form, giving
        ' "tblServiceType.ServiceType = '<guid>'". This is the same text form that the delete
        ' methods bind.
        Dim lookupTask As ServerLKModelListReplyContext(Of LKServiceTypeModel) =
            Await ServiceTypeLookupAsync(String.Format(TableName & ".ServiceType = '{0}'", ServiceType))

        If lookupTask.Success = True Then
            ' FirstOrDefault yields Nothing when no row has the key, and also when the row is
            ' soft-deleted, because the list lookup excludes rows with RecordDeleted set.
            replyContext.Model = lookupTask.ModelList.FirstOrDefault

        Else
            ' On failure, the list lookup's ErrorContext is passed on with an empty extra message.
            replyContext.SetError(lookupTask.ErrorContext, "")

        End If

        Return replyContext

    End Function

End Class
