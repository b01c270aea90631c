' Adds four fetch methods to the prospectus item collection, each filtering by a different Guid
' key. Each one builds a fresh ProspectusItemProxy from the base UseMaster setting and awaits the
' server list. It passes the reply to LoadListAsync, then loads lookups and stores the result in
' LookupsLoaded, unless the collection is a dependency view model. The reply context is returned
' so callers can inspect the server response.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

#Region "Custom Data Retrieval Methods"

    ''' <summary>
    ''' Omitted optional arguments arrive as 0 for the dependants mask and False for ClearList,
    ''' since Nothing converts to each type's default value.
    ''' </summary>
    Public Async Function GetItemsByProspectusAsync(Prospectus As Guid, Optional IncludeProspectusItemDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim oReplyContext = Await New ProspectusItemProxy(MyBase.UseMaster, False).GetProspectusItemModelListByProspectusAsync(Prospectus, IncludeProspectusItemDependantsMask)

        ' The items are loaded before lookups, so LookupsLoaded is set only after the list is in
        ' place.
        Await LoadListAsync(oReplyContext, ClearList)

        ' Dependency view models skip lookup loading and leave LookupsLoaded unchanged.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oReplyContext
    End Function

    ''' <summary>
    ''' Follows the same steps as GetItemsByProspectusAsync, filtered by resource group.
    ''' </summary>
    Public Async Function GetItemsByResourceGroupAsync(ResourceGroup As Guid, Optional IncludeProspectusItemDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim oReplyContext = Await New ProspectusItemProxy(MyBase.UseMaster, False).GetProspectusItemModelListByResourceGroupAsync(ResourceGroup, IncludeProspectusItemDependantsMask)

        Await LoadListAsync(oReplyContext, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oReplyContext
    End Function

    ''' <summary>
    ''' Follows the same steps, filtered by service type.
    ''' </summary>
    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional IncludeProspectusItemDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim oReplyContext = Await New ProspectusItemProxy(MyBase.UseMaster, False).GetProspectusItemModelListByServiceTypeAsync(ServiceType, IncludeProspectusItemDependantsMask)

        Await LoadListAsync(oReplyContext, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oReplyContext
    End Function

    ''' <summary>
    ''' Follows the same steps, filtered by teacher.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional IncludeProspectusItemDependantsMask As Integer = Nothing, Optional ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim oReplyContext = Await New ProspectusItemProxy(MyBase.UseMaster, False).GetProspectusItemModelListByTeacherIDAsync(TeacherID, IncludeProspectusItemDependantsMask)

        Await LoadListAsync(oReplyContext, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return oReplyContext
    End Function

#End Region

End Class
