' Fetches activity plan models from the server filtered by one Guid key (event, exam session,
' group, ledger code or service type) and loads them into this collection. Every method follows
' the same sequence: call a new ActivityPlanProxy, pass the reply to the inherited LoadListAsync,
' then load lookups unless the collection is a dependency view model. Each call awaits the list
' load before the lookup load, and returns the server reply to the caller.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports VelneNor.SDK

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel


    ''' <summary>
    ''' A caller passes ClearList = True to request a cleared list. The default mask of 0 is sent to
    ''' the server as is.
    ''' </summary>
    Public Async Function GetItemsByEventIDAsync(EventID As Guid, Optional IncludeActivityPlanDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ActivityPlanModel))
        ' A new proxy is created on every call using the shared UseMaster setting. The mask is
        ' forwarded unchanged to the proxy's event query.
        Dim replymsg As ServerModelListReplyContext(Of Models.ActivityPlanModel) = Await New DataProxy.ActivityPlanProxy(UseMaster, False).GetActivityPlanModelListByEventIDAsync(EventID, IncludeActivityPlanDependantsMask)
        ' The list load is awaited first, so lookups only start loading after the reply has been
        ' applied.
        Await LoadListAsync(replymsg, ClearList)
        ' Dependency view models skip lookup loading, which leaves LookupsLoaded at its previous
        ' value.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' The same reply object that was loaded is returned, so the caller can inspect the server
        ' result.
        Return replymsg
    End Function

    ''' <summary>
    ''' Works like the event variant but queries by exam session.
    ''' </summary>
    Public Async Function GetItemsByExamSessionAsync(ExamSession As Guid, Optional IncludeActivityPlanDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ActivityPlanModel))
        Dim replymsg As ServerModelListReplyContext(Of Models.ActivityPlanModel) = Await New DataProxy.ActivityPlanProxy(UseMaster, False).GetActivityPlanModelListByExamSessionAsync(ExamSession, IncludeActivityPlanDependantsMask)
        Await LoadListAsync(replymsg, ClearList)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return replymsg
    End Function

    ''' <summary>
    ''' Works like the event variant but queries by group.
    ''' </summary>
    Public Async Function GetItemsByGroupIDAsync(GroupID As Guid, Optional IncludeActivityPlanDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ActivityPlanModel))
        Dim replymsg As ServerModelListReplyContext(Of Models.ActivityPlanModel) = Await New DataProxy.ActivityPlanProxy(UseMaster, False).GetActivityPlanModelListByGroupIDAsync(GroupID, IncludeActivityPlanDependantsMask)
        Await LoadListAsync(replymsg, ClearList)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return replymsg
    End Function


    ''' <summary>
    ''' Works like the event variant but queries by ledger code.
    ''' </summary>
    Public Async Function GetItemsByLedgerCodeAsync(LedgerCode As Guid, Optional IncludeActivityPlanDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ActivityPlanModel))
        Dim replymsg As ServerModelListReplyContext(Of Models.ActivityPlanModel) = Await New DataProxy.ActivityPlanProxy(UseMaster, False).GetActivityPlanModelListByLedgerCodeAsync(LedgerCode, IncludeActivityPlanDependantsMask)
        Await LoadListAsync(replymsg, ClearList)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return replymsg
    End Function


    ''' <summary>
    ''' Works like the event variant but queries by service type.
    ''' </summary>
    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional IncludeActivityPlanDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ActivityPlanModel))
        Dim replymsg As ServerModelListReplyContext(Of Models.ActivityPlanModel) = Await New DataProxy.ActivityPlanProxy(UseMaster, False).GetActivityPlanModelListByServiceTypeAsync(ServiceType, IncludeActivityPlanDependantsMask)
        Await LoadListAsync(replymsg, ClearList)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return replymsg
    End Function

End Class
