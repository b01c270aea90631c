' Loads issues from the server into this collection through IssueProxy, either as one page of the
' full list or filtered by a single Guid: allocated contact, customer, issue area or
' classification. Each method awaits a proxy list call, passes the reply to LoadListAsync with a
' clear flag, and returns the reply. The filtered methods also load lookups unless the collection
' is a dependancy view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection
    ''' <summary>
    ''' Offset = 0 is passed as the clear flag, so the first page clears the current items before
    ''' loading, while a later page such as Offset 50 with Take 50 leaves them in place.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim reply As ServerModelListReplyContext(Of IssueModel)
        Using proxy = New IssueProxy(UseMaster, False)
            ' Whether archived issues are included comes from the shared
            ' XperiosViewModel.IncludeArchive setting, not from a parameter.
            reply = Await proxy.GetIssueModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
        End Using

        Await LoadListAsync(reply, Offset = 0)

        ' The typed list reply is converted to a plain reply context for the caller.
        Return reply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so by default the current items are not cleared before the
    ''' reply is loaded.
    ''' </summary>
    Public Async Function GetItemsByAllocatedToContactIDAsync(AllocatedToContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))
        Dim reply As ServerModelListReplyContext(Of IssueModel)
        reply = Await (New IssueProxy(UseMaster, False)).GetIssueModelListByAllocatedToContactIDAsync(AllocatedToContactID)

        Await LoadListAsync(reply, ClearList)

        ' Load lookups if not a dependancy
        If Not IsDependancyViewModel Then
            ' LookupsLoaded keeps the result of the lookup load.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Unlike GetListAsync, the typed reply is returned as received.
        Return reply
    End Function

    Public Async Function GetItemsByCustomerIDAsync(CustomerID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))
        Dim reply As ServerModelListReplyContext(Of IssueModel)
        reply = Await (New IssueProxy(UseMaster, False)).GetIssueModelListByCustomerIDAsync(CustomerID)

        Await LoadListAsync(reply, ClearList)

        ' Load lookups if not a dependancy
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply
    End Function

    Public Async Function GetItemsByIssueAreaAsync(IssueArea As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))
        Dim reply As ServerModelListReplyContext(Of IssueModel)
        reply = Await (New IssueProxy(UseMaster, False)).GetIssueModelListByIssueAreaAsync(IssueArea)

        Await LoadListAsync(reply, ClearList)

        ' Load lookups if not a dependancy
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply
    End Function

    Public Async Function GetItemsByIssueClassificationAsync(IssueClassification As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueModel))
        Dim reply As ServerModelListReplyContext(Of IssueModel)
        reply = Await (New IssueProxy(UseMaster, False)).GetIssueModelListByIssueClassificationAsync(IssueClassification)

        Await LoadListAsync(reply, ClearList)

        ' Load lookups if not a dependancy
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply
    End Function

End Class
