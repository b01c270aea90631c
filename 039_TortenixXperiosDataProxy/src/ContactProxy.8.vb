' Deletes contacts and reads contact lookup rows from a local SQLite store, choosing between
' tblContact and tblContactMaster by UseMasterDatabase. The two delete methods either remove rows
' outright when the record is in sync, or only set RecordDeleted = 1. Each delete runs inside one
' transaction on a new DatabaseConnection. ContactLookupAsync builds a select from LookupSQL that
' always filters out flagged rows, and ContactLookupItemAsync reuses it with a ContactID predicate
' to fetch one model. Exceptions are caught and reported through the reply's Success and
' ErrorContext instead of being thrown.
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactProxy
  Inherits TortenixBaseProxy

#Region "Delete and Restore"
  ''' <summary>
  ''' RecordInSync chooses between a physical Delete and a soft delete. The soft delete keeps the
  ''' row but sets RecordDeleted, which the lookup methods below then exclude.
  ''' </summary>
  Public Async Function DeleteContactToSyncAsync(RecordInSync As Boolean, ContactID As Guid) As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext
    Dim tblName As String = "tblContact"

    Dim cmdSQLite As SqliteCommand
    Dim cmdUpdate As SqliteCommand

    ' Appending Master gives tblContactMaster, and every method in this file applies the same
    ' switch so they all read and write the same table.
    If Me.UseMasterDatabase Then
      tblName &= "Master"
    End If

    Using dbSQLite As New DatabaseConnection
      ' Passing True opens a deferred SQLite transaction, so no lock is taken until the first
      ' statement executes.
      Using tranSQLite = dbSQLite.Connection.BeginTransaction(True)
        If RecordInSync Then
          cmdSQLite = New SqliteCommand($"Delete from {tblName} where [ContactID] = @ContactID", dbSQLite.Connection, tranSQLite)
          Try
            cmdSQLite.CommandType = CommandType.Text
            ' The Guid is bound in its string form, matching the text comparison used for
            ' ContactID in the lookup predicate.
            cmdSQLite.Parameters.AddWithValue("@ContactID", ContactID.ToString)
            Await cmdSQLite.ExecuteNonQueryAsync
          Catch ex As Exception
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            ' DocumentSQLiteCommand records the failing command in the error context so the caller
            ' can see which statement raised the exception.
            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSQLite)
          Finally
            If cmdSQLite IsNot Nothing Then
              cmdSQLite.Dispose()
            End If
          End Try
        Else
          cmdUpdate = New SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [ContactID] = @ContactID", dbSQLite.Connection, tranSQLite)
          Try
            cmdUpdate.CommandType = CommandType.Text
            cmdUpdate.Parameters.AddWithValue("@ContactID", ContactID.ToString)
            Await cmdUpdate.ExecuteNonQueryAsync
          Catch ex As Exception
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
          Finally
            If cmdUpdate IsNot Nothing Then
              cmdUpdate.Dispose()
            End If
          End Try
        End If

        tranSQLite.Commit()
      End Using
    End Using

    Return Reply
  End Function

  ''' <summary>
  ''' Applies the same delete-or-flag choice to many contacts in a single statement, using a literal
  ''' In list rather than bound parameters.
  ''' </summary>
  Public Async Function DeleteContactListToSyncAsync(RecordInSync As Boolean, syncContactIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext
    Dim tblName As String = "tblContact"

    Dim cmdSQLite As SqliteCommand
    Dim cmdUpdate As SqliteCommand

    If Me.UseMasterDatabase Then
      tblName &= "Master"
    End If

    ' Each Guid is quoted and comma-joined, so two IDs give 'id1','id2'. An empty list leaves the
    ' In clause empty, so no row matches.
    Dim idList As String = ""
    For Each ContactID As Guid In syncContactIDGuids
      If idList <> "" Then
        idList &= ","
      End If
      idList &= "'" & ContactID.ToString & "'"
    Next

    Using dbSQLite As New DatabaseConnection
      Using tranSQLite = dbSQLite.Connection.BeginTransaction(True)
        If RecordInSync Then
          cmdSQLite = New SqliteCommand($"Delete from {tblName} where [ContactID] In ({idList})", dbSQLite.Connection, tranSQLite)
          Try
            cmdSQLite.CommandType = CommandType.Text
            Await cmdSQLite.ExecuteNonQueryAsync
          Catch ex As Exception
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSQLite)
          Finally
            If cmdSQLite IsNot Nothing Then
              cmdSQLite.Dispose()
            End If
          End Try
        Else
          cmdUpdate = New SqliteCommand($"Update {tblName} Set RecordDeleted = 1 where [ContactID] In ({idList})", dbSQLite.Connection, tranSQLite)
          Try
            cmdUpdate.CommandType = CommandType.Text
            Await cmdUpdate.ExecuteNonQueryAsync
          Catch ex As Exception
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
          Finally
            If cmdUpdate IsNot Nothing Then
              cmdUpdate.Dispose()
            End If
          End Try
        End If

        tranSQLite.Commit()
      End Using
    End Using

    Return Reply
  End Function
#End Region

#Region "Lookup List"
  ''' <summary>
  ''' Predicate is raw SQL text; when it is given, it is combined with the deleted-row filter
  ''' instead of replacing it.
  ''' </summary>
  Public Async Function ContactLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
    Dim Reply As New ServerLKModelListReplyContext(Of LKContactModel)
    Dim ModelList As New List(Of LKContactModel)
    Dim cmdSQLite As SqliteCommand
    Dim SQL As String
    Dim tblName As String = "tblContact"

    If Me.UseMasterDatabase Then
      tblName &= "Master"
    End If

    SQL = ""
    ' An empty string from GetLookupListSortOrder falls back to ordering by ContactName on the
    ' chosen table.
    Dim sort As String = Me.GetLookupListSortOrder
    If sort = "" Then
      sort = "order by " & tblName & ".ContactName"
    End If

    SQL = LookupSQL()
    If Predicate = "" Then
      SQL &= " where " & tblName & ".RecordDeleted = 0 " & sort
    Else
      ' The parentheses stop an Or inside Predicate from bypassing the RecordDeleted = 0
      ' condition.
      SQL &= " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & sort
    End If

    Using dbSQLite As New DatabaseConnection
      cmdSQLite = New SqliteCommand(SQL, dbSQLite.Connection)
      Try
        cmdSQLite.CommandType = CommandType.Text
        Using reader As SqliteDataReader = Await cmdSQLite.ExecuteReaderAsync
          While reader.Read
            ModelList.Add(ReadLookup(reader))
          End While
        End Using
        ' ModelList is assigned only after every row has been read, so an exception during reading
        ' leaves Reply.ModelList unassigned by this method.
        Reply.ModelList = ModelList
      Catch ex As Exception
        Reply.Success = False
        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSQLite)
      Finally
        If cmdSQLite IsNot Nothing Then
          cmdSQLite.Dispose()
        End If
      End Try
    End Using

    Return Reply
  End Function

  ''' <summary>
  ''' Fetches a single contact by running the list lookup with a ContactID predicate, so it gets the
  ''' same deleted-row filtering and error handling.
  ''' </summary>
  Public Async Function ContactLookupItemAsync(ContactID As Guid) As Task(Of ServerLKModelReplyContext(Of LKContactModel))
    Dim Reply As New ServerLKModelReplyContext(Of LKContactModel)
    Dim ReplyList As ServerLKModelListReplyContext(Of LKContactModel)
    Dim tblName As String = If(Me.UseMasterDatabase, "tblContactMaster", "tblContact")

    ' The predicate is qualified with the table name, for example tblContact.ContactID = '<guid>'
    ' when UseMasterDatabase is False.
    ReplyList = Await ContactLookupAsync(String.Format(tblName & ".ContactID = '{0}'", ContactID))

    If ReplyList.Success Then
      ' FirstOrDefault yields Nothing when no undeleted contact has this ID, so a successful reply
      ' can still carry a Nothing model.
      Reply.Model = ReplyList.ModelList.FirstOrDefault
    Else
      ' On failure, the list reply's ErrorContext is passed on through SetError with an empty
      ' second argument.
      Reply.SetError(ReplyList.ErrorContext, "")
    End If

    Return Reply
  End Function
#End Region

End Class
