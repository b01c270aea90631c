' Reads and removes debtor rows in the local SQLite debtor table, or in its "Master" copy when
' UseMasterDatabase is set. Every method first calls ValidateLocalTable and returns its error
' without touching the database if that fails. Lookups build their SQL from LookupSQL, add a
' filter and RecordDeleted = 0, and turn each row into an LKDebtorModel through ReadLookup.
' Database exceptions are caught and returned in the reply's ErrorContext, together with the
' command text from DocumentSQLiteCommand, rather than rethrown.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Linq
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix.Core
Imports Newtonsoft.Json


Partial Public Class DebtorProxy
  Inherits TortenixBaseProxy

#Region " API Functions "

  ''' <summary>
  ''' Either physically deletes or soft-deletes the debtors listed in syncDebtorGuids, depending on
  ''' RecordInSync, and reports the outcome in a ServerReplyContext.
  ''' </summary>
  Public Async Function DeleteDebtorListToSyncAsync(RecordInSync As Boolean, syncDebtorGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim srv As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If Not srv.Success Then Return srv.ToServerReplyContext()

    ' The same suffix rule appears in every method here, so "tblDebtor" becomes "tblDebtorMaster"
    ' when the master database is requested.
    Dim TableName As String = "tblDebtor"
    If UseMasterDatabase Then TableName = TableName & "Master"

    ' Builds a quoted, comma-separated list for the IN clause. For example, two Guids give
    ' 'guid1','guid2', with the comma added only before the second and later items.
    Dim GuidList As String = ""
    For Each G As Guid In syncDebtorGuids
      If GuidList <> "" Then GuidList &= ","
      GuidList &= "'" & G.ToString & "'"
    Next

    Dim srtn As New ServerReplyContext

    ' When true, the rows are removed outright. Otherwise RecordDeleted is set to 1, which hides
    ' the rows from the lookups below because they all filter on RecordDeleted = 0.
    If RecordInSync Then
      Using cmd As New SqliteCommand("Delete from " & TableName & " where [Debtor] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          ' The failure is recorded on srtn and the method still returns normally, so callers must
          ' check Success rather than catch exceptions.
          srtn.Success = False
          srtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          srtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted=1 where [Debtor] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync
        Catch ex As Exception
          srtn.Success = False
          srtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          srtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End If

    Return srtn

  End Function

#End Region

#Region "Lookup Functions"

  ''' <summary>
  ''' Returns every non-deleted debtor matching an optional raw SQL Predicate, sorted by the
  ''' configured lookup order.
  ''' </summary>
  Public Async Function DebtorLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDebtorModel))
    Dim Rtn As New ServerLKModelListReplyContext(Of LKDebtorModel)

    Dim srv As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    Dim TableName As String = "tblDebtor"
    If UseMasterDatabase Then TableName = TableName & "Master"

    If Not srv.Success Then
      Rtn.Success = False
      Rtn.ErrorContext = srv.ErrorContext
      Return Rtn
    End If

    Dim SQL As String = ""
    Dim OrderBy As String = GetLookupListSortOrder()
    ' Falls back to sorting by AccountNo when GetLookupListSortOrder gives no clause.
    If OrderBy = "" Then OrderBy = "order by " & TableName & ".AccountNo"

    SQL = LookupSQL(UseMasterDatabase)

    If Predicate = "" Then
      SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
    Else
      ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the deleted-row
      ' filter. For example, "A=1 or B=2" becomes where (A=1 or B=2) and tblDebtor.RecordDeleted =
      ' 0.
      SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
    End If

    Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using dr = Await cmd.ExecuteReaderAsync
          Do While dr.Read()
            ' Each row read becomes one model, so the list keeps the query's sort order.
            Rtn.ModelList.Add(ReadLookup(dr))
          Loop
        End Using
        Return Rtn
      Catch ex As Exception
        Rtn.Success = False
        Rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        Rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return Rtn
      End Try
    End Using

  End Function

  ''' <summary>
  ''' Fetches a single non-deleted debtor by its Guid, returning it in Model.
  ''' </summary>
  Public Async Function DebtorLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDebtorModel))
    Dim srv As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If Not srv.Success Then Return New ServerLKModelReplyContext(Of LKDebtorModel) With {.Success = False, .ErrorContext = srv.ErrorContext}

    Dim TableName As String = "tblDebtor"
    If UseMasterDatabase Then TableName = TableName & "Master"


    Dim srtn As New ServerLKModelReplyContext(Of LKDebtorModel)
    ' The Debtor column is left unqualified here, while RecordDeleted is qualified with the table
    ' name.
    Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Debtor = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using dr = Await cmd.ExecuteReaderAsync
          ' If several rows matched, Model would end up holding the last one read. If none match,
          ' Model is never assigned by this loop.
          Do While dr.Read()
            srtn.Model = ReadLookup(dr)
          Loop
        End Using
        Return srtn
      Catch ex As Exception
        srtn.Success = False
        srtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        srtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return srtn
      End Try
    End Using

  End Function

  ''' <summary>
  ''' Like DebtorLookupItemAsync, but returns the matching rows as a list, ordered the same way as
  ''' DebtorLookupAsync.
  ''' </summary>
  Public Async Function DebtorLookupByDebtorAsync(ByVal Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))
    Dim srtn As New ServerModelListReplyContext(Of LKDebtorModel)()

    Dim srv As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

    If Not srv.Success Then
      srtn.Success = False
      srtn.ErrorContext = srv.ErrorContext
      Return srtn
    End If

    Dim TableName As String = "tblDebtor"
    If UseMasterDatabase Then TableName = TableName & "Master"

    Dim OrderBy As String = ""

    OrderBy = GetLookupListSortOrder()
    If OrderBy = "" Then OrderBy = "order by " & TableName & ".AccountNo"

    Dim SQL As String = ""
    SQL = LookupSQL(UseMasterDatabase)

    ' {0} stays as a placeholder and is filled by String.Format below with the Guid's string form
    ' inside the quotes.
    SQL &= " where " & TableName & ".Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy

    Using cmd As New SqliteCommand(String.Format(SQL, Debtor), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = CommandType.Text
        Using dr = Await cmd.ExecuteReaderAsync
          Do While dr.Read()
            srtn.ModelList.Add(ReadLookup(dr))
          Loop
        End Using
        Return srtn

      Catch ex As Exception
        srtn.Success = False
        srtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        srtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        Return srtn
      End Try
    End Using

  End Function

#End Region

End Class
