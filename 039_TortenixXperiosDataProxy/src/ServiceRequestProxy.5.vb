' Removes service request rows from the local SQLite store and reads them back as lookup models.
' Each method picks the table name first: tblServiceRequest, or tblServiceRequestMaster when
' UseMasterDatabase is set. The two delete methods run inside a transaction and either remove rows
' outright or only set RecordDeleted. Failures are caught and reported through the returned reply
' context rather than thrown. The single-item lookup calls the list lookup with a key predicate
' and keeps the first match.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestProxy
  Inherits TortenixBaseProxy

#Region "ServiceRequestSync"
  Public Async Function DeleteServiceRequestToSyncAsync(ByVal RecordInSync As Boolean, ByVal ServiceRequest As Guid) As Task(Of ServerReplyContext)
    Dim replyContext As New ServerReplyContext
    Dim tblName As String = "tblServiceRequest"
    ' The suffix is appended, so "tblServiceRequest" becomes "tblServiceRequestMaster"; every
    ' later SQL string uses this name.
    If Me.UseMasterDatabase Then tblName &= "Master"
    Using conn As New DatabaseConnection
      Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
        ' True removes the row physically; False keeps it and only sets RecordDeleted = 1, which
        ' the lookup methods below filter out.
        If RecordInSync = True Then

          Using Cmd As New SqliteCommand("Delete from " & tblName &
                                         " where [ServiceRequest] = @ServiceRequest", conn.Connection, trans)
            Try
              Cmd.CommandType = CommandType.Text
              ' The Guid is bound as its string form, so the column is compared as text.
              Cmd.Parameters.AddWithValue("@ServiceRequest", ServiceRequest.ToString())
              Await Cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              replyContext.Success = False
              ' The error context records the current method's name, and the next line adds a
              ' description of the failing command, including its SQL text.
              replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
              replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
          End Using
        Else
          Using Cmd As New SqliteCommand("Update " & tblName &
                                           " Set RecordDeleted = 1 where [ServiceRequest] = @ServiceRequest", conn.Connection, trans)
            Try
              Cmd.CommandType = CommandType.Text
              Cmd.Parameters.AddWithValue("@ServiceRequest", ServiceRequest.ToString())
              Await Cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              replyContext.Success = False
              replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
              replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
          End Using

        End If
        trans.Commit()
      End Using
    End Using

    ' Success is only ever set to False inside a Catch, so a run with no exception returns the
    ' context's own default for Success.
    Return replyContext

  End Function

  Public Async Function DeleteServiceRequestListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncServiceRequestGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim replyContext As New ServerReplyContext
    Dim tblName As String = "tblServiceRequest"
    If Me.UseMasterDatabase Then tblName &= "Master"
    ' Each key is quoted and joined with commas; two Guids a and b give 'a','b', inserted into an
    ' IN clause below.
    Dim SrList As String = ""
    For Each SrGuid As Guid In syncServiceRequestGuids
      ' The comma goes before every key except the first, so there is no leading or trailing
      ' separator.
      If SrList <> "" Then
        SrList &= ","
      End If
      SrList &= "'" & SrGuid.ToString & "'"
    Next
    Using conn As New DatabaseConnection
      Using trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
        If RecordInSync = True Then

          ' An empty Guid list leaves SrList empty, giving "In ()", which SQLite accepts and which
          ' matches no rows.
          Using Cmd As New SqliteCommand("Delete from " & tblName &
                                         " where [ServiceRequest] In (" & SrList & ")", conn.Connection, trans)
            Try
              Cmd.CommandType = CommandType.Text
              Await Cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              replyContext.Success = False
              replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
              replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
          End Using
        Else
          Using Cmd As New SqliteCommand("Update " & tblName &
                                           " Set RecordDeleted = 1 where [ServiceRequest] In (" & SrList & ")", conn.Connection, trans)
            Try
              Cmd.CommandType = CommandType.Text
              Await Cmd.ExecuteNonQueryAsync()
            Catch ex As Exception
              replyContext.Success = False
              replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
              replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
          End Using

        End If
        trans.Commit()
      End Using
    End Using

    Return replyContext

  End Function

  Public Async Function ServiceRequestLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKServiceRequestModel))
    Dim replyContext As New ServerLKModelListReplyContext(Of LKServiceRequestModel)
    Dim modelList As New List(Of LKServiceRequestModel)

    Dim tblName As String = "tblServiceRequest"
    If Me.UseMasterDatabase Then tblName &= "Master"

    Dim sql As String = ""
    ' An empty sort order from GetLookupListSortOrder falls back to ordering by the table's
    ' ContactCategory column.
    Dim orderBy As String = Me.GetLookupListSortOrder
    If orderBy = "" Then orderBy = "order by " & tblName & ".ContactCategory"
    sql = Me.LookupSQL
    If Predicate = "" Then
      sql &= " where " & tblName & ".RecordDeleted = 0 " & orderBy
    Else
      ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot escape the
      ' RecordDeleted = 0 filter; "A or B" becomes "(A or B) and ...RecordDeleted = 0".
      sql &= " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & orderBy
    End If

    Using conn As New DatabaseConnection
      Using Cmd As New SqliteCommand(sql, conn.Connection)
        Try
          Cmd.CommandType = CommandType.Text
          Using reader As SqliteDataReader = Await Cmd.ExecuteReaderAsync()
            While reader.Read
              ' ReadLookup maps the current row to one LKServiceRequestModel, in the order set by
              ' orderBy.
              modelList.Add(ReadLookup(reader))
            End While
          End Using
          ' ModelList is assigned only after every row has been read, so a failure partway through
          ' leaves it unset.
          replyContext.ModelList = modelList
        Catch ex As Exception
          replyContext.Success = False
          replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
        End Try
      End Using
    End Using
    Return replyContext

  End Function

  Public Async Function ServiceRequestLookupItemAsync(ByVal ServiceRequest As Guid) As Task(Of ServerLKModelReplyContext(Of LKServiceRequestModel))
    Dim replyContext As New ServerLKModelReplyContext(Of LKServiceRequestModel)

    Dim tblName As String = "tblServiceRequest"
    If Me.UseMasterDatabase Then tblName &= "Master"

    ' For a key g the predicate reads tblServiceRequest.ServiceRequest = 'g', with the Master
    ' table name when that mode is on.
    Dim listReply = Await Me.ServiceRequestLookupAsync(String.Format(tblName & ".ServiceRequest = '{0}'", ServiceRequest))
    If listReply.Success Then
      ' FirstOrDefault yields Nothing when no row matches, and that includes rows flagged
      ' RecordDeleted, because the list lookup excludes them.
      replyContext.Model = listReply.ModelList.FirstOrDefault
    Else
      ' The list lookup's error context is passed on, so a failure is reported the same way as
      ' from the list call.
      replyContext.SetError(listReply.ErrorContext, "")
    End If
    Return replyContext

  End Function

#End Region


End Class
