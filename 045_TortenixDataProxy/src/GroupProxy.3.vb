' Turns group lookups into calls on the inherited proxy helpers: each method builds a key=value
' query string from its arguments and passes it, with a fixed "Group/..." route, to GetListAsync
' or GetObjectAsync. The three list methods filter groups by one Guid plus a dependants mask, and
' the four object methods return a single string for one group ID. UseMaster is forwarded
' unchanged.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' 根据归属获取组别的列表
    ''' </summary>
    ''' <param name="Genre">使用场景</param>
    ''' <param name="GroupDependantsMask">从属内容掩码</param>
    ''' <param name="UseMaster">是否使用主库《只可用于需要强制读取主库的场合》</param>
    Public Async Function GetGroupByGenreAsync(Genre As Guid, GroupDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        ' Sql holds a query string, not SQL: pairs joined by &, e.g. mask 3 gives
        ' "Genre=<guid>&GroupDependantsMask=3"; a Guid and an Integer hold no characters needing
        ' escape.
        Dim Sql As String = $"Genre={Genre}&GroupDependantsMask={GroupDependantsMask}"
        Return Await Me.GetListAsync(Of GroupModel)("Group/GetGroupByGenreAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same shape as the genre lookup, keyed by ledger code; the route text must match the server's
    ''' name, not this method's.
    ''' </summary>
    Public Async Function GetGroupByLedgerCodeAsync(LedgerCode As Guid, GroupDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim Sql As String = $"LedgerCode={LedgerCode}&GroupDependantsMask={GroupDependantsMask}"
        Return Await Me.GetListAsync(Of GroupModel)("Group/GetGroupByLedgerCodeAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupByVATCodeAsync(VATCode As Guid, GroupDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupModel))
        Dim Sql As String = $"VATCode={VATCode}&GroupDependantsMask={GroupDependantsMask}"
        Return Await Me.GetListAsync(Of GroupModel)("Group/GetGroupByVATCodeAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The result wraps one String rather than a list of models.
    ''' </summary>
    Public Async Function GetGroupFullDscAsync(GroupID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Guid.ToString uses the hyphenated 36-character form.
        Dim Sql As String = "GroupID=" & GroupID.ToString
        Return Await Me.GetObjectAsync(Of String)("Group/GetGroupFullDscAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetGroupAudienceAsync(GroupID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Sql As String = "GroupID=" & GroupID.ToString
        Return Await Me.GetObjectAsync(Of String)("Group/GetGroupAudienceAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupMinimumRequirementsAsync(GroupID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Sql As String = "GroupID=" & GroupID.ToString
        Return Await Me.GetObjectAsync(Of String)("Group/GetGroupMinimumRequirementsAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetGroupInstructionsAsync(GroupID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' ConfigureAwait(False) lets the await resume without the caller's context.
        Dim Sql As String = "GroupID=" & GroupID.ToString
        Return Await Me.GetObjectAsync(Of String)("Group/GetGroupInstructionsAsync", Sql, UseMaster).ConfigureAwait(False)
    End Function

End Class
