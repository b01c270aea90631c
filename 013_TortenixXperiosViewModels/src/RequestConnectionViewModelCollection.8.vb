' Loads request connections into this collection filtered by one Guid key: hire remission,
' resource group, resource type or school. Each method fetches a server reply through a new
' RequestConnectionProxy and loads it into the list with LoadListAsync. Unless the collection is a
' dependency view model, it then awaits LoadLookupsAsync and stores the result in LookupsLoaded.
' Finally it returns the reply.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

    Public Async Function GetItemsByHireRemissionAsync(ByVal HireRemission As System.Guid,
                                     Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        ' A fresh proxy is built per call from the collection's UseMaster setting, and the second
        ' argument is fixed at False in every method here.
        Dim dp As New RequestConnectionProxy(Me.UseMaster, False)

        Dim returnData = Await dp.GetRequestConnectionModelListByHireRemissionAsync(HireRemission)
        ' The list is loaded before lookups are requested, and ClearList (False by default) is
        ' passed on unchanged.
        Await LoadListAsync(returnData, ClearList)

        ' When the collection is a dependency view model, lookup loading is skipped and
        ' LookupsLoaded keeps its previous value.
        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await LoadLookupsAsync
        End If

        ' The caller receives the same reply object that was handed to LoadListAsync.
        Return returnData

    End Function

    ''' <summary>
    ''' Same fetch, load and lookup sequence, filtered by resource group.
    ''' </summary>
    Public Async Function GetItemsByResourceGroupAsync(ByVal ResourceGroup As System.Guid,
                                     Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim dp As New RequestConnectionProxy(Me.UseMaster, False)

        Dim returnData = Await dp.GetRequestConnectionModelListByResourceGroupAsync(ResourceGroup)
        Await LoadListAsync(returnData, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await LoadLookupsAsync
        End If

        Return returnData

    End Function

    ''' <summary>
    ''' Same sequence, filtered by resource type.
    ''' </summary>
    Public Async Function GetItemsByResourceTypeAsync(ByVal ResourceType As System.Guid,
                                     Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim dp As New RequestConnectionProxy(Me.UseMaster, False)

        Dim returnData = Await dp.GetRequestConnectionModelListByResourceTypeAsync(ResourceType)
        Await LoadListAsync(returnData, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await LoadLookupsAsync
        End If

        Return returnData

    End Function


    ''' <summary>
    ''' Same sequence, filtered by school ID.
    ''' </summary>
    Public Async Function GetItemsBySchoolIDAsync(ByVal SchoolID As System.Guid,
                                     Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim dp As New RequestConnectionProxy(Me.UseMaster, False)

        Dim returnData = Await dp.GetRequestConnectionModelListBySchoolIDAsync(SchoolID)
        Await LoadListAsync(returnData, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await LoadLookupsAsync
        End If

        Return returnData

    End Function

End Class
