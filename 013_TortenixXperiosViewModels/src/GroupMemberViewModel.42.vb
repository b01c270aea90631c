Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Utility
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel


#Region "Required Overrides"
    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region "Lookup Table Synchronisation"


#End Region


End Class
