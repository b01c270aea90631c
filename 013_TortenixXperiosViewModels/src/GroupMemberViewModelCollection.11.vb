Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection

    ''' <summary>
    ''' Every loader here runs the same steps in the same order: fetch by one Guid, load the list,
    ''' then load lookups only on the main viewmodel. Keep the four in step when changing one.
    ''' </summary>
    Public Async Function GetItemsByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        ' A new proxy is built on each call from the current UseMaster value, so a change to
        ' UseMaster takes effect from the next request.
        Dim rtnValue As ServerModelListReplyContext(Of GroupMemberModel) = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByTerm6InvoiceLineIDAsync(Term6InvoiceLineID)

        ' ClearList defaults to False and is passed straight to LoadListAsync. The lookups are
        ' only requested after this load has finished.
        Await LoadListAsync(rtnValue, ClearList)

        '   Test if the request came from main viewmodel, or dependantViewmodel
        '   we only want called viewmodels to load the lookups, otherwise
        '   we will have duplicate lookups loading and generatinf time
        If Me.IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()

        ' The server reply is returned as received, whether or not the lookups were loaded.
        Return rtnValue
    End Function

    Public Async Function GetItemsByGroupIDAsync(GroupID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim rtnValue As ServerModelListReplyContext(Of GroupMemberModel) = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByGroupIDAsync(GroupID)

        ' A dependent collection skips the lookup load below and leaves LookupsLoaded with its
        ' earlier value.
        Await LoadListAsync(rtnValue, ClearList)

        '   Test if the request came from main viewmodel, or dependantViewmodel
        '   we only want called viewmodels to load the lookups, otherwise
        '   we will have duplicate lookups loading and generatinf time
        If Me.IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()

        Return rtnValue
    End Function

    Public Async Function GetItemsByInterestSourceAsync(InterestSource As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim rtnValue As ServerModelListReplyContext(Of GroupMemberModel) = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByInterestSourceAsync(InterestSource)

        Await LoadListAsync(rtnValue, ClearList)

        '   Test if the request came from main viewmodel, or dependantViewmodel
        '   we only want called viewmodels to load the lookups, otherwise
        '   we will have duplicate lookups loading and generatinf time
        If Me.IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()

        Return rtnValue
    End Function

    Public Async Function GetItemsByLeaveReasonAsync(LeaveReason As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))
        Dim rtnValue As ServerModelListReplyContext(Of GroupMemberModel) = Await (New GroupMemberProxy(Me.UseMaster, False)).GetGroupMemberModelListByLeaveReasonAsync(LeaveReason)

        Await LoadListAsync(rtnValue, ClearList)

        '   Test if the request came from main viewmodel, or dependantViewmodel
        '   we only want called viewmodels to load the lookups, otherwise
        '   we will have duplicate lookups loading and generatinf time
        If Me.IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()

        Return rtnValue
    End Function

End Class
