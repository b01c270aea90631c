' Removes and reads invoice line rows in the local SQLite store, using either the base table or
' its "Master" copy depending on a flag. Each method first checks the local table with
' ValidateLocalTable and hands back its failure as a reply context. Deletes remove rows outright
' when the record is in sync, and otherwise flag them with RecordDeleted = 1. Lookups add a
' RecordDeleted = 0 filter to LookupSQL and map each row through ReadLookup. Exceptions are caught
' and returned in the reply's ErrorContext, along with a description of the command that failed.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DLInvoiceLineProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Deletes one line by TransLineID: a hard delete when RecordInSync is True, otherwise a soft
  ''' delete that sets RecordDeleted. Success keeps the reply's initial value unless an exception is
  ''' caught.
  ''' </summary>
  Public Async Function DeleteDLInvoiceLineToSyncAsync(RecordInSync As Boolean,
                                                  TransLineID As Guid,
                                                  Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim RetVal As New ServerReplyContext
    Dim Result As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Result.Success Then
      Return Result.ToServerReplyContext
    End If
    Dim SQLString As String

    Dim TableName As String = "tblDLInvoiceLine"

    ' For example, UseMasterDatabase = True targets "tblDLInvoiceLineMaster".
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    If RecordInSync Then

      SQLString = "Delete from " & TableName & " where [TransLineID] = @TransLineID"
      Using clocalcmd As New SqliteCommand(SQLString, LocalDatabase.LocalDatabaseConnection)
        Try
          clocalcmd.CommandType = CommandType.Text

          ' The Guid is bound in its default string form, so the match depends on the column
          ' holding the same hyphenated text.
          clocalcmd.Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
          Await clocalcmd.ExecuteNonQueryAsync()
        Catch inner As Exception
          RetVal.Success = False
          RetVal.ErrorContext = ProxyHelper.GetErrorContext(inner, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          ' The command text is recorded after the exception, so the reply carries the exact SQL
          ' that failed.
          RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(clocalcmd)
        End Try
      End Using
    Else


      ' The row stays in the table with its flag set, and the lookups in this class exclude it
      ' through their RecordDeleted = 0 filter.
      SQLString = "Update " & TableName & " Set RecordDeleted = 1 where [TransLineID] = @TransLineID"

      Using clocalcmd As New SqliteCommand(SQLString, LocalDatabase.LocalDatabaseConnection)
        Try
          clocalcmd.CommandType = CommandType.Text

          clocalcmd.Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
          Await clocalcmd.ExecuteNonQueryAsync()
        Catch inner As Exception
          RetVal.Success = False
          RetVal.ErrorContext = ProxyHelper.GetErrorContext(inner, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(clocalcmd)

        End Try
      End Using
    End If
    Return RetVal
  End Function
  ''' <summary>
  ''' Does the same work as the single-row delete, but for a whole list of IDs in one statement.
  ''' </summary>
  Public Async Function DeleteDLInvoiceLineListToSyncAsync(RecordInSync As Boolean,
                                                           syncTransLineIDGuids As List(Of Guid),
                                                           Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim RetVal As New ServerReplyContext
    Dim Result As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Result.Success Then
      Return Result.ToServerReplyContext
    End If

    Dim Tablename As String = "tblDLInvoiceLine"

    If UseMasterDatabase Then
      Tablename &= "Master"
    End If

    ' Builds a quoted, comma-separated list, so Guids a and b give "'a','b'". An empty list leaves
    ' GuidList empty and the statement ends with "In ()".
    Dim GuidList As String = ""
    For Each SyncTransLineID As Guid In syncTransLineIDGuids
      ' A comma goes before every entry after the first, so there is no trailing separator.
      If GuidList <> "" Then
        GuidList = GuidList & ","
      End If
      GuidList = GuidList & "'" & SyncTransLineID.ToString & "'"
    Next

    If RecordInSync Then

      ' The IDs are written into the SQL text itself, so no parameters are bound on this command.
      Using clocalcmd As New SqliteCommand("Delete from " & Tablename & " where [TransLineID] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        Try
          clocalcmd.CommandType = CommandType.Text


          Await clocalcmd.ExecuteNonQueryAsync()
        Catch inner As Exception
          RetVal.Success = False
          RetVal.ErrorContext = ProxyHelper.GetErrorContext(inner, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(clocalcmd)
        End Try
      End Using
    Else


      Using clocalcmd As New SqliteCommand("Update " & Tablename & " Set RecordDeleted = 1 where [TransLineID] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        Try
          clocalcmd.CommandType = CommandType.Text


          Await clocalcmd.ExecuteNonQueryAsync()
        Catch inner As Exception
          RetVal.Success = False
          RetVal.ErrorContext = ProxyHelper.GetErrorContext(inner, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(clocalcmd)

        End Try
      End Using
    End If


    Return RetVal
  End Function
  ''' <summary>
  ''' Returns all non-deleted lines in lookup sort order, optionally narrowed by a SQL predicate
  ''' supplied by the caller.
  ''' </summary>
  Public Async Function DLInvoiceLineLookupAsync(Optional Predicate As String = "",
                                           Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
    '<c.text> 
    Dim RetVal As New ServerLKModelListReplyContext(Of LKDLInvoiceLineModel)
    ' If validation fails here, the method does not return at once. It falls through to the end,
    ' where Result's ErrorContext is copied into the reply.
    Dim Result As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim TableName As String = "tblDLInvoiceLine"

    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    If Result.Success Then
      Dim SQLString As String = ""
      Dim SortOrder As String = GetLookupListSortOrder()

      ' An empty sort order from GetLookupListSortOrder falls back to ordering by TransID on the
      ' chosen table.
      If SortOrder = "" Then
        SortOrder = "order by " & TableName & ".TransID"
      End If

      SQLString = LookupSQL(UseMasterDatabase)

      If Predicate = "" Then
        SQLString &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
      Else
        ' The predicate is wrapped in parentheses so an OR inside it stays under the RecordDeleted
        ' filter. For example, "a=1 or b=2" becomes "where (a=1 or b=2) and ...RecordDeleted = 0".
        SQLString &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
      End If

      Using clocalcmd As New SqliteCommand(SQLString, LocalDatabase.LocalDatabaseConnection)
        Try
          clocalcmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await clocalcmd.ExecuteReaderAsync
            While sdr.Read
              RetVal.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          ' Returning inside the Using blocks still disposes the reader and the command.
          Return RetVal
        Catch inner As Exception
          RetVal.Success = False
          RetVal.ErrorContext = ProxyHelper.GetErrorContext(inner, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
          RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(clocalcmd)
          Return RetVal
        End Try
      End Using
    End If
    ' Only reached when validation failed, because both paths inside the If return.
    RetVal.Success = False
    RetVal.ErrorContext = Result.ErrorContext
    Return RetVal
    '</c.text>
  End Function
  ''' <summary>
  ''' Fetches one non-deleted line by its TransLineID and maps it with ReadLookup.
  ''' </summary>
  Public Async Function DLInvoiceLineLookupItemAsync(ID As Guid,
                                               Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDLInvoiceLineModel))
    '<c.text> 
    Dim Result As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not Result.Success Then
      Return New ServerLKModelReplyContext(Of LKDLInvoiceLineModel) With {.Success = False, .ErrorContext = Result.ErrorContext}
    End If

    Dim TableName As String = "tblDLInvoiceLine"

    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim RetVal As New ServerLKModelReplyContext(Of LKDLInvoiceLineModel)
    ' The Guid text fills the quoted {0} placeholder. TransLineID is left unqualified, while
    ' RecordDeleted is qualified with the table name.
    Using clocalcmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TransLineID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        clocalcmd.CommandType = CommandType.Text

        Using sdr As SqliteDataReader = Await clocalcmd.ExecuteReaderAsync
          ' If several rows match, the last one read is kept. If none match, Model keeps its
          ' initial value and the reply is not marked as failed.
          While sdr.Read
            RetVal.Model = ReadLookup(sdr)
          End While
        End Using
        Return RetVal
      Catch inner As Exception
        RetVal.Success = False
        RetVal.ErrorContext = ProxyHelper.GetErrorContext(inner, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(clocalcmd)
        Return RetVal
      End Try
    End Using
    '</c.text>
  End Function

End Class
