' Marks the group member as modified during recalculation and returns a reply context. A client
' proxy is opened inside a Using block using the master setting, and it is disposed before the
' method returns.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region "Calculate"

    Protected Friend Overrides Async Function CalculateValuesAsync() As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext
        Dim UseMaster As Boolean = Await GetUseMasterAsync()

        Using CP As New ClientServices.GroupMemberClientProxy(UseMaster, False)

            With Me

                .Modified = True

            End With
        End Using

        ' The reply is returned without any values set on it.
        Return ret
    End Function

#End Region

End Class
