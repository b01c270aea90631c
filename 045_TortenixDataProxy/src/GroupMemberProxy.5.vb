' Deletes, soft-deletes and reads group member rows in a local SQLite database, targeting either
' tblGroupMember or its "Master" counterpart depending on UseMasterDatabase. Each method first
' calls ValidateLocalTable and, on failure, returns that result as the reply without running any
' SQL. Commands run on the shared LocalDatabase connection. Exceptions raised while running them
' become a reply with Success False, an error context naming the method, and a description of the
' failing command. The reads append a filter to LookupSQL's text that hides rows with
' RecordDeleted set, and build each model with ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' RecordInSync True removes the rows outright. False only sets RecordDeleted = 1, which is
    ''' enough to hide them because every lookup below requires RecordDeleted = 0. On success the
    ''' reply is returned as it was constructed.
    ''' </summary>
    Public Async Function DeleteGroupMemberListToSyncAsync(ByVal RecordInSync As Boolean,
                                       ByVal syncGroupMemberIDGuids As List(Of Guid),
                                       Optional ByVal UseMasterDatabase As Boolean = False _
                                      ) As Task(Of ServerReplyContext)
        Dim vcr = ValidateLocalTable(UseMasterDatabase)
        If Not vcr.Success Then Return vcr.ToServerReplyContext

        Dim tblName As String = "tblGroupMember"
        If UseMasterDatabase Then tblName &= "Master"

        ' Builds one placeholder per Guid, numbered by position: three Guids give
        ' "@ID0,@ID1,@ID2". Both parameter loops below must number the same way so that each name
        ' gets a value. A Nothing list throws here, outside any Try, so the exception propagates
        ' instead of becoming an error reply.
        Dim idList As String = ""
        Dim idIndex As Integer = 0
        For Each it As Guid In syncGroupMemberIDGuids
            If idList <> "" Then idList &= ","
            idList &= "@ID" & idIndex.ToString
            idIndex += 1
        Next

        Dim reply As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand(
                  "Delete from " & tblName & " where [GroupMemberID] In (" & idList & ")",
                  LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Dim paramIndex As Integer = 0
                    For Each it As Guid In syncGroupMemberIDGuids
                        ' Each Guid is bound in its ToString text form, so rows match only if the
                        ' column stores that same text representation.
                        cmd.Parameters.AddWithValue("@ID" & paramIndex.ToString, it.ToString)
                        paramIndex += 1
                    Next
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    ' Once an error reply is built, the method returns early. The Using block
                    ' still disposes the command.
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using

        Else
            ' The soft-delete branch keeps the rows so they can be synchronised later. It has the
            ' same parameter numbering and error handling as the delete branch.
            Using cmd As New SqliteCommand(
                  "Update " & tblName & " Set RecordDeleted = 1 where [GroupMemberID] In (" & idList & ")",
                  LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Dim paramIndex As Integer = 0
                    For Each it As Guid In syncGroupMemberIDGuids
                        cmd.Parameters.AddWithValue("@ID" & paramIndex.ToString, it.ToString)
                        paramIndex += 1
                    Next
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        End If

        Return reply

    End Function


#Region " Read "

    ''' <summary>
    ''' Returns every non-deleted row, optionally narrowed by Predicate, which is raw SQL text
    ''' spliced into the where clause.
    ''' </summary>
    Public Async Function GroupMemberLookupAsync(
                                       Optional ByVal Predicate As String = "",
                                       Optional ByVal UseMasterDatabase As Boolean = False
                                      ) As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim lkReply As New ServerLKModelListReplyContext(Of LKGroupMemberModel)
        Dim vcr = ValidateLocalTable(UseMasterDatabase)
        Dim tblName As String = "tblGroupMember"
        If UseMasterDatabase Then tblName &= "Master"
        If Not vcr.Success Then
            lkReply.Success = False
            lkReply.ErrorContext = vcr.ErrorContext
            Return lkReply
        End If

        Dim sql As String = ""
        ' When GetLookupListSortOrder supplies nothing, the results are ordered by the chosen
        ' table's GroupID, for example "order by tblGroupMemberMaster.GroupID".
        Dim orderBy As String = GetLookupListSortOrder()
        If orderBy = "" Then orderBy = "order by " & tblName & ".GroupID"
        sql = LookupSQL(UseMasterDatabase)
        If Predicate = "" Then
            sql &= " where " & tblName & ".RecordDeleted = 0 " & orderBy
        Else
            ' The predicate is wrapped in parentheses before being ANDed. As a result, "A or B"
            ' becomes "(A or B) and ...RecordDeleted = 0", so an OR inside it cannot bypass the
            ' deleted filter.
            sql &= " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & orderBy
        End If
        Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr = Await cmd.ExecuteReaderAsync
                    Do While rdr.Read
                        ' Rows are appended in reader order, so the list keeps the order-by
                        ' sequence.
                        lkReply.ModelList.Add(ReadLookup(rdr))
                    Loop
                End Using
                Return lkReply

            Catch ex As Exception
                lkReply.Success = False
                lkReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                lkReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return lkReply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Fetches a single non-deleted row by ID. If nothing matches, Model keeps its initial value
    ''' and the reply still reports no error. If several rows matched, the last one read would win.
    ''' </summary>
    Public Async Function GroupMemberLookupItemAsync(
                                       ByVal ID As Guid,
                                       Optional ByVal UseMasterDatabase As Boolean = False
                                      ) As Task(Of ServerLKModelReplyContext(Of LKGroupMemberModel))

        Dim vcr = ValidateLocalTable(UseMasterDatabase)
        If Not vcr.Success Then Return New ServerLKModelReplyContext(Of LKGroupMemberModel) With {.Success = False, .ErrorContext = vcr.ErrorContext}

        Dim tblName As String = "tblGroupMember"
        If UseMasterDatabase Then tblName &= "Master"

        Dim lkReply As New ServerLKModelReplyContext(Of LKGroupMemberModel)
        Using cmd As New SqliteCommand(
                LookupSQL(UseMasterDatabase) &
                              " where GroupMemberID = @GroupMemberID and " & tblName & ".RecordDeleted=0 ",
                              LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' The ID is bound as text, the same form the delete method uses.
                cmd.Parameters.AddWithValue("@GroupMemberID", ID.ToString)
                Using rdr = Await cmd.ExecuteReaderAsync
                    Do While rdr.Read
                        lkReply.Model = ReadLookup(rdr)
                    Loop
                End Using
                Return lkReply

            Catch ex As Exception
                lkReply.Success = False
                lkReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                lkReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return lkReply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Lists the non-deleted rows whose AuditionApplicant equals the given Guid. Unlike the other
    ''' lookups, it returns a ServerModelListReplyContext.
    ''' </summary>
    Public Async Function GroupMemberLookupByAuditionApplicantAsync(
                                       ByVal AuditionApplicant As Guid,
                                       Optional ByVal UseMasterDatabase As Boolean = False
                                      ) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim lkReply As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim vcr = ValidateLocalTable(UseMasterDatabase)
        If Not vcr.Success Then
            lkReply.Success = False
            lkReply.ErrorContext = vcr.ErrorContext
            Return lkReply
        End If

        Dim tblName As String = "tblGroupMember"
        If UseMasterDatabase Then tblName &= "Master"

        Dim sql As String = ""
        Dim orderBy As String = GetLookupListSortOrder()
        If orderBy = "" Then orderBy = "order by " & tblName & ".GroupID"
        sql = LookupSQL(UseMasterDatabase)
        ' The applicant value is bound through a parameter. The sort order falls back to GroupID,
        ' as in GroupMemberLookupAsync.
        sql &= " where " & tblName & ".AuditionApplicant = @AuditionApplicant and " & tblName & ".RecordDeleted=0 " & orderBy

        Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@AuditionApplicant", AuditionApplicant.ToString)
                Using rdr = Await cmd.ExecuteReaderAsync
                    Do While rdr.Read
                        lkReply.ModelList.Add(ReadLookup(rdr))
                    Loop
                End Using
                Return lkReply

            Catch ex As Exception
                lkReply.Success = False
                ' Failures are reported in the same way as in the other methods, including the SQL
                ' text produced by DocumentSQLiteCommand.
                lkReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                lkReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return lkReply
            End Try
        End Using

    End Function

#End Region

End Class
