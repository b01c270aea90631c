' Reads and removes contact rows in a local SQLite table, which is either tblContact or, when
' UseMasterDatabase is set, tblContactMaster. Each method first checks the table with
' ValidateLocalTable and stops with an error reply if that check fails. Reads build on LookupSQL,
' add a where clause that excludes rows flagged RecordDeleted, and turn each row into an
' LKContactModel through ReadLookup. Every failure is caught and returned in the reply context,
' together with the command text from DocumentSQLiteCommand, instead of being thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

#Region "Proxy Server Object Implementation Section"


    ''' <summary>
    ''' Handles a list of contacts in one command. When RecordInSync is True the rows are deleted
    ''' outright. Otherwise they are only flagged with RecordDeleted = 1, and the lookups below then
    ''' no longer return them because they filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteContactListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncContactIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then
            'If the table is not verified then we cannot process it
            Return TableValidation.ToServerReplyContext()
        End If

        ' The same naming rule picks the table in every method, so a master call only ever touches
        ' tblContactMaster.
        Dim syncTable As String = "tblContact"
        If UseMasterDatabase Then syncTable &= "Master"

        ' Builds a comma separated list of quoted GUIDs for the IN clause. For example, two ids
        ' become 'id1','id2', with no comma before the first. An empty list produces In (), which
        ' SQLite accepts and which matches no row.
        Dim SyncIDs As String = ""
        For Each item In syncContactIDGuids
            If SyncIDs <> "" Then SyncIDs &= ","
            SyncIDs &= "'" & item.ToString & "'"
        Next
        Dim ReplyContext As New ServerReplyContext
        If RecordInSync Then
            ' A failure inside this Try is only recorded in ReplyContext. The method still returns
            ' normally, so callers must check Success.
            Using localDBCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & syncTable & " where [ContactID] In (" & SyncIDs & ")", LocalDatabase.LocalDatabaseConnection)
                localDBCommand.CommandType = System.Data.CommandType.Text
                Try
                    Await localDBCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(localDBCommand)
                End Try
            End Using
        Else
            ' The flagged rows stay in the table, so a later call with RecordInSync set to True
            ' can still remove them.
            Using localDBCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & syncTable & " Set RecordDeleted = 1 where [ContactID] In (" & SyncIDs & ")", LocalDatabase.LocalDatabaseConnection)
                localDBCommand.CommandType = System.Data.CommandType.Text
                Try
                    Await localDBCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(localDBCommand)
                End Try
            End Using

        End If

        Return ReplyContext


    End Function

    ''' <summary>
    ''' A failed table check returns its ErrorContext but, unlike DeleteContactListToSyncAsync, does
    ''' not return early. The rest of the work is skipped through the Else branch instead.
    ''' </summary>
    Public Async Function ContactLookupAsync(Optional Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKContactModel)
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim syncTable As String = "tblContact"
        If UseMasterDatabase Then syncTable &= "Master"

        If TableValidation.Success Then
            Dim SQL As String = ""
            ' The configured sort order is appended as it is, so it must be a complete "order by
            ' ..." clause. When it is empty the list is sorted by ContactName.
            Dim OrderBY = GetLookupListSortOrder()
            If OrderBY = "" Then
                OrderBY = "order by " & syncTable & ".ContactName"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & syncTable & ".RecordDeleted = 0 " & OrderBY
            Else
                ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
                ' bypass the RecordDeleted filter. For example, "A or B" becomes "(A or B) and
                ' RecordDeleted = 0".
                SQL &= " where (" & Predicate & ") and " & syncTable & ".RecordDeleted = 0 " & OrderBY
            End If
            Using localDBCommand As New Microsoft.Data.Sqlite.SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    localDBCommand.CommandType = System.Data.CommandType.Text
                    Using lDR As SqliteDataReader = Await localDBCommand.ExecuteReaderAsync
                        While lDR.Read()
                            ReplyContext.ModelList.Add(ReadLookup(lDR))
                        End While
                    End Using
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(localDBCommand)
                    ' Returns with whatever models were added before the failure, because the list
                    ' is not cleared.
                    Return ReplyContext
                End Try
            End Using
        Else
            'If the table is not verified then we cannot process it
            ReplyContext.Success = False
            ReplyContext.ErrorContext = TableValidation.ErrorContext
        End If
        Return ReplyContext


    End Function

    ''' <summary>
    ''' Returns at most one model. If several rows match, the loop keeps the last one read. If none
    ''' match, Model is never assigned and Success is not set to False.
    ''' </summary>
    Public Async Function ContactLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactModel))
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then
            'If the table is not verified then we cannot process it
            Return New ServerLKModelReplyContext(Of LKContactModel) With {.Success = False, .ErrorContext = TableValidation.ErrorContext}
        End If
        Dim syncTable As String = "tblContact"
        If UseMasterDatabase Then syncTable &= "Master"

        Dim ReplyContext As New ServerLKModelReplyContext(Of LKContactModel)
        ' ID.ToString gives the hyphenated GUID form, which has to match how ContactID is stored
        ' as text for the comparison to find the row.
        Using localDBCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactID = '{0}' and " & syncTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                localDBCommand.CommandType = System.Data.CommandType.Text
                Using lDR As SqliteDataReader = Await localDBCommand.ExecuteReaderAsync
                    While lDR.Read()
                        ReplyContext.Model = ReadLookup(lDR)
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(localDBCommand)
            End Try
        End Using
        Return ReplyContext


    End Function

    ''' <summary>
    ''' Unlike the other lookups, this one returns a ServerModelListReplyContext rather than the LK
    ''' list reply type.
    ''' </summary>
    Public Async Function ContactLookupByBusinessTypeAsync(ByVal BusinessType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactModel))
        Dim ReplyContext As New ServerModelListReplyContext(Of LKContactModel)
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)

        If TableValidation.Success = False Then
            'If the table is not verified then we cannot process it
            ReplyContext.Success = False
            ReplyContext.ErrorContext = TableValidation.ErrorContext
            Return ReplyContext
        End If
        Dim syncTable As String = "tblContact"
        If UseMasterDatabase Then syncTable &= "Master"
        Dim SQL As String = ""
        Dim OrderBY = GetLookupListSortOrder()
        If OrderBY = "" Then
            OrderBY = "order by " & syncTable & ".ContactName"
        End If
        SQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by the String.Format call below with the BusinessType GUID
        ' in its default hyphenated text form. Any other brace in the lookup SQL or the sort
        ' clause would also be read by String.Format.
        SQL &= " where " & syncTable & ".BusinessType = '{0}' and " & syncTable & ".RecordDeleted=0 " & OrderBY
        Using localDBCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQL, BusinessType), LocalDatabase.LocalDatabaseConnection)
            Try
                localDBCommand.CommandType = System.Data.CommandType.Text
                Using lDR As SqliteDataReader = Await localDBCommand.ExecuteReaderAsync
                    While lDR.Read()
                        ReplyContext.ModelList.Add(ReadLookup(lDR))
                    End While
                End Using

            Catch ex As Exception
                ' The list keeps any models read before the error, and the method still falls
                ' through to return normally.
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(localDBCommand)
            End Try
        End Using
        Return ReplyContext
    End Function


#End Region

End Class
