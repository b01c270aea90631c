' Removes and reads Audition records in a local SQLite table, which is tblAudition or, when
' UseMasterDatabase is set, tblAuditionMaster. Every method first checks the chosen table with
' ValidateLocalTable and stops with that check's error context if it fails. The delete method
' either removes rows outright or flags them with RecordDeleted = 1. The lookup methods add
' RecordDeleted = 0 to their filter, so flagged rows no longer appear in lookups. Lookup queries
' extend the text from LookupSQL with a where clause, and each row is turned into a model by
' ReadLookup; failures are caught and returned in the reply context rather than thrown.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

#Region " Mehods "
    ''' <summary>
    ''' Deletes the Audition_ids specified in the syncAuditionGuids list
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function DeleteAuditionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' clean-up any record marked for deletion from an earlier sync that succeeded
        Dim VerifyTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        ' ToServerReplyContext converts the validation result, so callers get the same reply type
        ' whether validation or the command fails.
        If VerifyTableResult.Success = False Then Return VerifyTableResult.ToServerReplyContext
        Dim LocalTableName As String = "tblAudition"
        If UseMasterDatabase Then LocalTableName += "Master"
        Dim GuidList As String = ""
        ' Builds the comma-separated, single-quoted list for the IN clause. For example, two Guids
        ' g1 and g2 give 'g1','g2'. Guid.ToString produces the default hyphenated form.
        For Each AuditionGuid In syncAuditionGuids
            If GuidList <> "" Then GuidList += ","
            GuidList += "'" + AuditionGuid.ToString + "'"
        Next
        Dim ReplyContext As New ServerReplyContext
        ' When RecordInSync is true the rows are removed outright. Otherwise they stay in the
        ' table flagged RecordDeleted = 1, which each lookup below filters out.
        If RecordInSync Then
            ' now delete those Audition_ids that were synced before
            Using cmd As New SqliteCommand("Delete from " + LocalTableName + " where [Audition] In (" + GuidList + ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = Global.System.Data.CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' Exceptions are not rethrown: the reply carries Success = False, the error
                    ' context and a description of the command produced by
                    ' ProxyHelper.DocumentSQLiteCommand.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As New SqliteCommand("Update " + LocalTableName + " Set RecordDeleted = 1 where [Audition] In (" + GuidList + ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = Global.System.Data.CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        ' On success the reply is returned as constructed, so its success state comes from the
        ' ServerReplyContext defaults.
        Return ReplyContext
    End Function


#End Region
#Region " Lookups "
    ''' <summary>
    ''' Returns all non-deleted rows of the chosen table, optionally narrowed by Predicate as a raw
    ''' SQL condition. Rows are sorted by GetLookupListSortOrder when it gives a value, otherwise by
    ''' AuditionDsc.
    ''' </summary>
    Public Async Function AuditionLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKAuditionModel)
        Dim VerifyTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblAudition"
        If UseMasterDatabase Then LocalTableName += "Master"
        ' Unlike the other methods, a failed validation does not return early. It falls to the
        ' Else branch, and the reply keeps an empty ModelList.
        If VerifyTableResult.Success Then
            Dim LookupSQL As String = ""
            Dim OrderBy As String = Me.GetLookupListSortOrder
            ' The default sort column is qualified with the table name, in the same way as the
            ' RecordDeleted filter.
            If OrderBy = "" Then OrderBy = String.Concat("order by ", LocalTableName, ".AuditionDsc")
            LookupSQL = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                LookupSQL += " where " + LocalTableName + ".RecordDeleted = 0 " + OrderBy
            Else
                ' The parentheses keep an OR inside Predicate from escaping the deleted-row
                ' filter. For example, "A or B" becomes "(A or B) and tblAudition.RecordDeleted =
                ' 0", not "A or B and ...".
                LookupSQL += " where (" + Predicate + ") and " + LocalTableName + ".RecordDeleted = 0 " + OrderBy
            End If
            Using cmd As New SqliteCommand(LookupSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = Global.System.Data.CommandType.Text
                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        ' Each row adds one model. If an exception occurs partway through, rows
                        ' already read stay in ModelList alongside Success = False.
                        Do While rdr.Read
                            ReplyContext.ModelList.Add(ReadLookup(rdr))
                        Loop
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ReplyContext.Success = False
            ReplyContext.ErrorContext = VerifyTableResult.ErrorContext
        End If

        Return ReplyContext
    End Function
    ''' <summary>
    ''' Fetches a single non-deleted lookup model by its Audition ID.
    ''' </summary>
    Public Async Function AuditionLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionModel))
        Dim VerifyTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If VerifyTableResult.Success = False Then Return New ServerLKModelReplyContext(Of LKAuditionModel) With {.Success = False, .ErrorContext = VerifyTableResult.ErrorContext}
        Dim LocalTableName As String = "tblAudition"
        If UseMasterDatabase Then LocalTableName += "Master"
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKAuditionModel)
        ' String.Format fills the {0} placeholder with the hyphenated ID text.
        Using cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) + " where Audition = '{0}' and " + LocalTableName + ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Global.System.Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' If several rows match, the last one read wins. If none match, Model is never
                    ' assigned and Success is left unchanged, so callers must check Model itself.
                    Do While rdr.Read
                        ReplyContext.Model = ReadLookup(rdr)
                    Loop
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Returns a list of Auditions Activities in the specified ActivityLevel
    ''' </summary>
    Public Async Function AuditionLookupByActivityLevelAsync(ByVal ActivityLevel As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionModel))
        ' Works like AuditionLookupAsync but filters on ActivityLevel, and it returns early when
        ' validation fails.
        Dim ReplyContext As New ServerModelListReplyContext(Of LKAuditionModel)
        Dim VerifyTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If VerifyTableResult.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = VerifyTableResult.ErrorContext
            Return ReplyContext
        End If
        Dim LocalTableName As String = "tblAudition"
        If UseMasterDatabase Then LocalTableName += "Master"
        Dim LookupSQL As String = ""
        Dim OrderBy As String = Me.GetLookupListSortOrder
        ' Unlike AuditionLookupAsync, this default sort column is not qualified with the table
        ' name.
        If OrderBy = "" Then OrderBy = "order by AuditionDsc"
        LookupSQL = Me.LookupSQL(UseMasterDatabase)
        LookupSQL += " where ActivityLevel = '{0}' and " + LocalTableName + ".RecordDeleted=0 " + OrderBy
        ' String.Format inserts the ActivityLevel Guid into {0} in its default hyphenated string
        ' form.
        Using cmd As New SqliteCommand(String.Format(LookupSQL, ActivityLevel), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Global.System.Data.CommandType.Text
                Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    Do While rdr.Read
                        ReplyContext.ModelList.Add(ReadLookup(rdr))
                    Loop
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using
        ' An ActivityLevel with no matching rows gives an empty ModelList, not an error.
        Return ReplyContext
    End Function


#End Region

End Class
