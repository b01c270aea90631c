Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models


Partial Public Class VisionAssignmentProxy
  Inherits TortenixBaseProxy

#Region "Lookup"


  ''' <summary>
  ''' Gets a list of Vision Assignments based on Moderator
  ''' </summary>
  Async Function VisionAssignmentLookupByModeratorAsync(Moderator As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))


    Dim ret As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

    'Validate we have a local table for this object
    Dim validateTableGuidResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    ' A failed table check returns at once with an empty list and the check's error; no query
    ' runs.
    If Not validateTableGuidResults.Success Then
      ret.Success = False
      ret.ErrorContext = validateTableGuidResults.ErrorContext
      Return ret
    End If

    'Get the name of the table we need
    Dim strTable As String = "tblVisionAssignment"
    ' The table name must follow the same UseMasterDatabase flag as LookupSQL, or the deleted-row
    ' filter names a table the query does not read.
    If UseMasterDatabase Then strTable += "Master"

    'setup our sql string
    Dim cmdTxt As String = ""
    Dim strOrder As String = GetLookupListSortOrder()
    ' The custom sort order must be a full clause, "order by" included, because it is appended
    ' straight after the where clause.
    If strOrder = "" Then
      strOrder = "order by VisionPeriod"
    End If
    cmdTxt = LookupSQL(UseMasterDatabase)
    ' The whole text goes through String.Format, so a literal brace in LookupSQL or the sort order
    ' throws FormatException.
    cmdTxt += " where Moderator = '{0}' and " & strTable & ".RecordDeleted=0 " & strOrder

    ' The Guid is quoted in its default hyphenated text form, so only rows stored in that same
    ' form match. String.Format runs outside the Try, so a format error reaches the caller rather
    ' than the ErrorContext.
    Using cmd As New SqliteCommand(String.Format(cmdTxt, Moderator), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = Data.CommandType.Text
        Using dr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While dr.Read
            ' With no matching rows, the list stays empty and Success is left unchanged.
            ret.ModelList.Add(ReadLookup(dr))
          End While
        End Using

      Catch ex As Exception
        ' Rows read before a failure stay in ModelList, so callers must check Success before
        ' trusting the list.
        ret.Success = False
        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        ' This records the command text that actually ran, with the Guid already filled in.
        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    'Return the result
    Return ret

  End Function

  ''' <summary>
  ''' Gets a list of Vision Assignments based on Partner
  ''' </summary>
  Async Function VisionAssignmentLookupByPartnerAsync(Partner As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))


    Dim ret As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

    'Validate we have a local table for this object
    Dim validateTableGuidResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateTableGuidResults.Success Then
      ret.Success = False
      ret.ErrorContext = validateTableGuidResults.ErrorContext
      Return ret
    End If

    'Get the name of the table we need
    Dim strTable As String = "tblVisionAssignment"
    If UseMasterDatabase Then strTable += "Master"

    'setup our sql string
    Dim cmdTxt As String = ""
    Dim strOrder As String = GetLookupListSortOrder()
    If strOrder = "" Then
      strOrder = "order by VisionPeriod"
    End If
    cmdTxt = LookupSQL(UseMasterDatabase)
    ' This follows the Moderator lookup. Only the filtered column differs, and the same brace and
    ' Guid-format rules apply.
    cmdTxt += " where Partner = '{0}' and " & strTable & ".RecordDeleted=0 " & strOrder

    Using cmd As New SqliteCommand(String.Format(cmdTxt, Partner), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = Data.CommandType.Text
        Using dr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While dr.Read
            ret.ModelList.Add(ReadLookup(dr))
          End While
        End Using

      Catch ex As Exception
        ret.Success = False
        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    'Return the result
    Return ret

  End Function

  ''' <summary>
  ''' Gets a list of Vision Assignments based on VisionWorkflow
  ''' </summary>
  Async Function VisionAssignmentLookupByVisionWorkflowAsync(VisionWorkflow As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))


    Dim ret As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

    'Validate we have a local table for this object
    Dim validateTableGuidResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateTableGuidResults.Success Then
      ret.Success = False
      ret.ErrorContext = validateTableGuidResults.ErrorContext
      Return ret
    End If

    'Get the name of the table we need
    Dim strTable As String = "tblVisionAssignment"
    If UseMasterDatabase Then strTable += "Master"

    'setup our sql string
    Dim cmdTxt As String = ""
    Dim strOrder As String = GetLookupListSortOrder()
    If strOrder = "" Then
      strOrder = "order by VisionPeriod"
    End If
    cmdTxt = LookupSQL(UseMasterDatabase)
    ' This follows the Moderator lookup, filtering on VisionWorkflow with the same rules.
    cmdTxt += " where VisionWorkflow = '{0}' and " & strTable & ".RecordDeleted=0 " & strOrder

    Using cmd As New SqliteCommand(String.Format(cmdTxt, VisionWorkflow), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = Data.CommandType.Text
        Using dr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While dr.Read
            ret.ModelList.Add(ReadLookup(dr))
          End While
        End Using

      Catch ex As Exception
        ret.Success = False
        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    'Return the result
    Return ret

  End Function

  ''' <summary>
  ''' Gets a list of Vision Assignments based on VisionPeriod
  ''' </summary>
  Async Function VisionAssignmentLookupByVisionPeriodAsync(VisionPeriod As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))


    Dim ret As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

    'Validate we have a local table for this object
    Dim validateTableGuidResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validateTableGuidResults.Success Then
      ret.Success = False
      ret.ErrorContext = validateTableGuidResults.ErrorContext
      Return ret
    End If

    'Get the name of the table we need
    Dim strTable As String = "tblVisionAssignment"
    If UseMasterDatabase Then strTable += "Master"

    'setup our sql string
    Dim cmdTxt As String = ""
    Dim strOrder As String = GetLookupListSortOrder()
    If strOrder = "" Then
      ' With the default order, every row here has the same VisionPeriod, so the order of the rows
      ' is left to SQLite.
      strOrder = "order by VisionPeriod"
    End If
    cmdTxt = LookupSQL(UseMasterDatabase)
    ' This follows the Moderator lookup, filtering on VisionPeriod with the same rules.
    cmdTxt += " where VisionPeriod = '{0}' and " & strTable & ".RecordDeleted=0 " & strOrder

    Using cmd As New SqliteCommand(String.Format(cmdTxt, VisionPeriod), LocalDatabase.LocalDatabaseConnection)
      Try
        cmd.CommandType = Data.CommandType.Text
        Using dr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While dr.Read
            ret.ModelList.Add(ReadLookup(dr))
          End While
        End Using

      Catch ex As Exception
        ret.Success = False
        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try
    End Using

    'Return the result
    Return ret

  End Function
#End Region


End Class
