' Deletes and looks up consultation event service type rows in SQLite. Every method picks between
' the base table and its "Master" twin from UseMasterDatabase. The single-item, activity-plan and
' audition lookups each build a predicate string and hand it to
' ConsultationEventServiceTypeLookupAsync. That method adds the RecordDeleted = 0 filter and a
' sort order to LookupSQL and maps rows through ReadLookup. Errors caught in the Try blocks are
' reported through the reply's Success and ErrorContext rather than rethrown.
Imports System.Data.Common
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' RecordInSync chooses between removing the rows outright and only flagging them with
    ''' RecordDeleted = 1. Both paths match the same GUID list against the
    ''' ConsultationEventServiceType column.
    ''' </summary>
    Public Async Function DeleteConsultationEventServiceTypeListToSyncAsync(RecordInSync As Boolean, syncConsultationEventServiceTypeGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
        Dim DBReply As New ServerReplyContext

        Dim TableName As String = "tblConsultationEventServiceType"

        ' The suffix selects the master copy of the table, so tblConsultationEventServiceType
        ' becomes tblConsultationEventServiceTypeMaster.
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        ' Builds a comma-separated list of quoted GUIDs for the IN clause, so two ids give
        ' "'id1','id2'". An empty list leaves "In ()".
        Dim idString As String = ""
        For Each id As Guid In syncConsultationEventServiceTypeGuids
            If idString <> "" Then
                idString = idString & ","
            End If
            idString = idString & "'" & id.ToString & "'"
        Next


        Using db As New DatabaseConnection

            ' Passing True to BeginTransaction requests a deferred SQLite transaction, so locks
            ' are taken only when the statement first touches the database.
            Using SQLTransaction = db.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using command As New SqliteCommand("Delete from " & TableName & " where [ConsultationEventServiceType] In (" & idString & ")", db.Connection, SQLTransaction)
                        Try
                            command.CommandType = CommandType.Text
                            Await command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            DBReply.Success = False
                            DBReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            DBReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                        End Try
                    End Using
                Else

                    Using command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ConsultationEventServiceType] In (" & idString & ")", db.Connection, SQLTransaction)
                        Try
                            command.CommandType = CommandType.Text
                            Await command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            DBReply.Success = False
                            DBReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            DBReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                        End Try
                    End Using

                End If

                ' Commit is reached even when the statement raised, because each Catch only
                ' records the error in DBReply.
                SQLTransaction.Commit()

            End Using

        End Using

        Return DBReply

    End Function

    Public Async Function ConsultationEventServiceTypeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim ModelReply As New ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel)
        Dim ModelList As New List(Of LKConsultationEventServiceTypeModel)

        Dim TableName As String = "tblConsultationEventServiceType"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQL As String = ""
        ' A configured sort order wins. Otherwise rows are ordered by the ConsultationEvent column
        ' of whichever table is active.
        Dim orderBy As String = GetLookupListSortOrder()
        If orderBy = "" Then
            orderBy = "order by " & TableName & ".ConsultationEvent"
        End If

        SQL = LookupSQL()

        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & orderBy
        Else
            ' The caller's predicate is wrapped in parentheses so an OR inside it cannot bypass
            ' the RecordDeleted = 0 filter. For example, "A or B" becomes "(A or B) and
            ' ...RecordDeleted = 0".
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & orderBy
        End If

        Using db As New DatabaseConnection
            Using command As New SqliteCommand(SQL, db.Connection)
                Try
                    command.CommandType = CommandType.Text
                    Using dr = Await command.ExecuteReaderAsync
                        Do While dr.Read
                            ModelList.Add(ReadLookup(dr))
                        Loop
                    End Using
                    ' The list is attached only after every row has been read. A query with no
                    ' matches still returns success with an empty list.
                    ModelReply.ModelList = ModelList
                    Return ModelReply
                Catch ex As Exception
                    ModelReply.Success = False
                    ModelReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ModelReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(command)
                    Return ModelReply
                End Try
            End Using
        End Using

    End Function

    Public Async Function ConsultationEventServiceTypeLookupItemAsync(ConsultationEventServiceType As Guid) As Task(Of ServerLKModelReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim ModelReply As New ServerLKModelReplyContext(Of LKConsultationEventServiceTypeModel)

        Dim TableName = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        ' Reuses the list lookup with an equality predicate on the key column. The result is, for
        ' example, "tblConsultationEventServiceType.ConsultationEventServiceType = '<guid>'",
        ' still filtered to rows that are not deleted.
        Dim ModelReplyList As ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel) = Await ConsultationEventServiceTypeLookupAsync(String.Format(TableName & ".ConsultationEventServiceType = '{0}'", ConsultationEventServiceType))

        If ModelReplyList.Success Then
            ' FirstOrDefault leaves Model as Nothing when no row matches, so a missing record is
            ' distinguished from an error only by Success staying true.
            ModelReply.Model = ModelReplyList.ModelList.FirstOrDefault
        Else
            ModelReply.SetError(ModelReplyList.ErrorContext, "")
        End If

        Return ModelReply

    End Function

    Public Async Function ConsultationEventServiceTypeLookupByActivityPlanAsync(ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim TableName = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        ' Filters by the ActivityPlan column of the active table. The result is the full list
        ' reply from the general lookup, soft-deleted rows excluded.
        Return Await ConsultationEventServiceTypeLookupAsync(String.Format("{0}.ActivityPlan = '{1}'", TableName, ActivityPlan))

    End Function

    Public Async Function ConsultationEventServiceTypeLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKConsultationEventServiceTypeModel))

        Dim TableName = If(UseMasterDatabase, "tblConsultationEventServiceTypeMaster", "tblConsultationEventServiceType")
        ' Same pattern as the activity plan lookup, matching the Audition column instead.
        Return Await ConsultationEventServiceTypeLookupAsync(String.Format("{0}.Audition = '{1}'", TableName, Audition))

    End Function

End Class
