' Loads group member records from the server through GroupMemberProxy into this collection, as one
' item, a paged list, or lists filtered by a progressed-from, academic year or activity rate key.
' List replies go through LoadListAsync, while the single-item path clears the list and builds a
' GroupMemberViewModel directly. The single-item and filtered loaders then load lookups, unless
' the collection is a dependency view model, and store the result in LookupsLoaded. Every method
' returns the server reply so callers can check success.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection 

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim Reply = Await (New GroupMemberProxy(UseMaster, False)).GetGroupMemberModelAsync(ID)

        ' On a failed reply or a missing model the list is left untouched, and the reply is still
        ' returned.
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then

            ' The existing list is cleared before the new view model is built with this collection
            ' as its parent.
            VmList.Clear()
            Dim LVM = Await New GroupMemberViewModel(Me, True, Reply.Model, Nothing, False).InitialiseDataloadAsync()

            If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

            ' Raised only on success, after lookups are loaded, so that bound views refresh.
            RaisePropertyChanged("VmList") : RaisePropertyChanged("VmFilteredList")

        End If


        Return Reply

    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)


        Using Proxy As New GroupMemberProxy(UseMaster, False)

            Dim ListReply = Await Proxy.GetGroupMemberModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 clears the list, so the first page replaces existing items, while later
            ' pages, for example Offset 50, are appended.
            Await Me.LoadListAsync(ListReply, Offset = 0)

            Return ListReply.ToServerReplyContext
        End Using

    End Function


    ''' <summary>
    ''' ClearList defaults to False, so repeated calls keep adding matching members unless the
    ''' caller asks for a reset.
    ''' </summary>
    Public Async Function GetItemsByProgressedFromAsync(ProgressedFrom As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))


        Dim ListReply = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByProgressedFromAsync(ProgressedFrom)
        Await Me.LoadListAsync(ListReply, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ListReply

    End Function

    ''' <summary>
    ''' Follows the same flow as GetItemsByProgressedFromAsync, filtered by the academic year key.
    ''' </summary>
    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))


        Dim ListReply = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByAcademicYearAsync(AcademicYear)
        Await Me.LoadListAsync(ListReply, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ListReply

    End Function

    ''' <summary>
    ''' Follows the same flow, filtered by the activity rate key.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))


        Dim ListReply = Await New GroupMemberProxy(UseMaster, False).GetGroupMemberModelListByActivityRateAsync(ActivityRate)
        Await Me.LoadListAsync(ListReply, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ListReply

    End Function
End Class
