' Lists the activity plans that are not deleted and that are linked to a teacher's diary entries
' with ContactCategory 32, as lookup models, and returns any database error inside the reply
' instead of throwing it.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy

#Region "Lookup functions"

    Public Async Function ActivityPlanLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of LKActivityPlanModel))
        Dim lReply As New ServerModelListReplyContext(Of LKActivityPlanModel)
        Dim tableName As String = "tblActivityPlan"
        ' With UseMasterDatabase set, the query reads tblActivityPlanMaster instead of
        ' tblActivityPlan.
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If
        Dim orderText As String = GetLookupListSortOrder()
        ' An empty configured sort order falls back to ordering by description.
        If orderText = "" Then orderText = "order by " & tableName & ".ActivityPlanDsc"
        Dim commandText As String = LookupSQL()
        ' String.Format below puts TeacherID in place of {0}, and the subquery joins plan years to
        ' diary rows to pick plans that have entries owned by that teacher.
        commandText = commandText & " where " & tableName & ".ActivityPlan in (Select Distinct ActivityPlan from tblActivityPlanYear inner join tblDiary on tblDiary.ActivityPlanYear=tblActivityPlanYear.ActivityPlanYear where Owner='{0}'and ContactCategory=32) and " & tableName & ".RecordDeleted=0 " & orderText
        Using lConnection As New DatabaseConnection
            Using lCMD As New SqliteCommand(String.Format(commandText, TeacherID), lConnection.Connection)
                Try
                    lCMD.CommandType = Data.CommandType.Text
                    Using dr = Await lCMD.ExecuteReaderAsync
                        Do While dr.Read
                            lReply.ModelList.Add(ReadLookup(dr))
                        Loop
                    End Using
                    Return lReply
                Catch ex As Exception
                    lReply.Success = False
                    ' The error context records this method's signature, then the command text for
                    ' diagnosis.
                    lReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lCMD)
                    Return lReply
                End Try

            End Using
        End Using
    End Function

#End Region

End Class
