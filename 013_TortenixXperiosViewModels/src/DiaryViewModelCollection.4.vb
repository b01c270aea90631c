Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

    ''' <summary>
    ''' Get the Lookup List by ConsultationEvent Session
    ''' Also Aynchronously Initialises Each Item's ViewModelCollection Contents
    ''' Generally using Calendar Whole day Events so mere entry may block other events
    ''' So few child Datasets required for lookup just the parent record.
    ''' </summary>
    Public Async Function GetLookupByConsultationEventSessionAsync(ConsultationEventSession As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Get Items into respective VM's
        Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel)
        'Clear List
        If ClearList Then VmList.Clear()
        'Get Proxy reference
        Using MyProxy As New DiaryProxy(UseMaster, False)
            ' The list is cleared before this call, so when ClearList is True a failed reply
            ' returns with the list already empty. The proxy is disposed as soon as the reply
            ' arrives, before any item is processed.
            Reply = Await MyProxy.DiaryLookupByConsultationEventSessionAsync(ConsultationEventSession)
        End Using
        'Extract List
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        'Proceed with processing
        For Each ItemModel As Models.LKDiaryModel In Reply.ModelList
            'Check for duplicates, only add new ones
            If ClearList = False AndAlso VmList.Any(Function(Vm) Vm.DiaryID = ItemModel.DiaryID) Then Continue For
            'OK to proceed with adding
            Dim Lookup As New LKDiaryViewModel With {.LKDiaryModel = ItemModel}
            ' Each item's data load is awaited before the next item starts, so the total time
            ' grows with the number of entries returned. When ClearList is False, only
            ' DiaryIDs not already held are built here.
            Await New DiaryViewModel(Me, True, Nothing, Lookup, False).InitialiseDataloadAsync()
        Next
        'Return positive result since we got this far 
        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Get the Lookup List by OriginalDiary Session
    ''' Also Aynchronously Initialises Each Item's ViewModelCollection Contents
    ''' Generally using Calendar Whole day Events so mere entry may block other events
    ''' So few child Datasets required for lookup just the parent record.
    ''' </summary>
    Public Async Function GetLookupByOriginalDiaryIDAsync(OriginalDiaryID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Get Items into respective VM's
        Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel)
        'Clear List
        If ClearList Then VmList.Clear()
        'Get Proxy reference
        Using MyProxy As New DiaryProxy(UseMaster, False)
            ' Same order as the session lookup: when ClearList is True, a failed reply here
            ' leaves the list empty rather than unchanged.
            Reply = Await MyProxy.DiaryLookupByOriginalDiaryIDAsync(OriginalDiaryID)
        End Using
        'Extract List
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        'Proceed with processing
        For Each ItemModel As Models.LKDiaryModel In Reply.ModelList
            'Check for duplicates, only add new ones
            If ClearList = False AndAlso VmList.Any(Function(Vm) Vm.DiaryID = ItemModel.DiaryID) Then Continue For
            'OK to proceed with adding
            Dim Lookup As New LKDiaryViewModel With {.LKDiaryModel = ItemModel}
            ' Initialisation runs one item at a time. Entries whose DiaryID is already in the
            ' list were skipped above, but only when ClearList is False.
            Await New DiaryViewModel(Me, True, Nothing, Lookup, False).InitialiseDataloadAsync()
        Next
        'Return positive result since we got this far 
        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Get the Lookup List by EventDelegateID
    ''' Also Aynchronously Initialises Each Item's ViewModelCollection Contents
    ''' Generally using Calendar Whole day Events so mere entry may block other events
    ''' So few child Datasets required for lookup just the parent record.
    ''' </summary>
    Public Async Function GetLookupByEventDelegateAsync(EventDelegate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Get Items into respective VM's
        Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel)
        'Clear List
        If ClearList Then VmList.Clear()
        'Get Proxy reference
        Using MyProxy As New DiaryProxy(UseMaster, False)
            ' When ClearList is True, the list was already emptied above, so a failed reply
            ' leaves the caller with no entries.
            Reply = Await MyProxy.DiaryLookupByEventDelegateAsync(EventDelegate)
        End Using
        'Extract List
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        'Proceed with processing
        For Each ItemModel As Models.LKDiaryModel In Reply.ModelList
            'Check for duplicates, only add new ones
            If ClearList = False AndAlso VmList.Any(Function(Vm) Vm.DiaryID = ItemModel.DiaryID) Then Continue For
            'OK to proceed with adding
            Dim Lookup As New LKDiaryViewModel With {.LKDiaryModel = ItemModel}
            ' Items are initialised one after another. The duplicate check above applies only
            ' when appending with ClearList set to False.
            Await New DiaryViewModel(Me, True, Nothing, Lookup, False).InitialiseDataloadAsync()
        Next
        'Return positive result since we got this far 
        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Get the Lookup List by GroupMemberID
    ''' Also Aynchronously Initialises Each Item's ViewModelCollection Contents
    ''' Generally using Calendar Whole day Events so mere entry may block other events
    ''' So few child Datasets required for lookup just the parent record.
    ''' </summary>
    Public Async Function GetLookupByGroupMemberIDAsync(GroupMemberID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Get Items into respective VM's
        Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel)
        'Clear List
        If ClearList Then VmList.Clear()
        'Get Proxy reference
        Using MyProxy As New DiaryProxy(UseMaster, False)
            ' When ClearList is True, a failed reply here leaves the list empty, because
            ' clearing happens before the fetch.
            Reply = Await MyProxy.DiaryLookupByGroupMemberIDAsync(GroupMemberID)
        End Using
        'Extract List
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        'Proceed with processing
        For Each ItemModel As Models.LKDiaryModel In Reply.ModelList
            'Check for duplicates, only add new ones
            If ClearList = False AndAlso VmList.Any(Function(Vm) Vm.DiaryID = ItemModel.DiaryID) Then Continue For
            'OK to proceed with adding
            Dim Lookup As New LKDiaryViewModel With {.LKDiaryModel = ItemModel}
            ' Each new view model finishes its data load before the next one is created.
            ' DiaryIDs already in the list are skipped only when ClearList is False.
            Await New DiaryViewModel(Me, True, Nothing, Lookup, False).InitialiseDataloadAsync()
        Next
        'Return positive result since we got this far 
        Return New ServerReplyContext()
    End Function


End Class
