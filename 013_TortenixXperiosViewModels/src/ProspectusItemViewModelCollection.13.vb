' Fills the collection with prospectus items fetched from the server by one of four Guid filters,
' each method following the same steps. A new ProspectusItemProxy runs the query with the
' dependants mask, and LoadListAsync puts the reply into the list. Lookups are loaded only when
' the collection is not a dependency view model. The server reply is then handed back to the
' caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    ''' <summary>
    ''' The mask defaults to 0 and goes unchanged to the proxy; ClearList defaults to False and is
    ''' used only by LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByActivityRate1Async(ActivityRate1 As Guid, Optional IncludeProspectusItemDependantsMask As Int32 = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        ' A fresh proxy is built on each call from the collection's UseMaster setting, so no proxy
        ' is kept between loads.
        Dim loReplyContext As ServerModelListReplyContext(Of ProspectusItemModel) = Await (New ProspectusItemProxy(UseMaster, False)).GetProspectusItemModelListByActivityRate1Async(ActivityRate1, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(loReplyContext, ClearList)

        ' Lookups load after the list, and LoadLookupsAsync's result is stored in LookupsLoaded;
        ' for a dependency view model LookupsLoaded keeps its earlier value.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The reply is returned as received, after the list has been loaded from it.
        Return loReplyContext

    End Function

    Public Async Function GetItemsByActivityRate2Async(ActivityRate2 As Guid, Optional IncludeProspectusItemDependantsMask As Int32 = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim loReplyContext As ServerModelListReplyContext(Of ProspectusItemModel) = Await (New ProspectusItemProxy(UseMaster, False)).GetProspectusItemModelListByActivityRate2Async(ActivityRate2, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(loReplyContext, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return loReplyContext

    End Function

    Public Async Function GetItemsByActivityRate3Async(ActivityRate3 As Guid, Optional IncludeProspectusItemDependantsMask As Int32 = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim loReplyContext As ServerModelListReplyContext(Of ProspectusItemModel) = Await (New ProspectusItemProxy(UseMaster, False)).GetProspectusItemModelListByActivityRate3Async(ActivityRate3, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(loReplyContext, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return loReplyContext

    End Function

    ''' <summary>
    ''' Same steps as the ActivityRate1 method; only the proxy query differs.
    ''' </summary>
    Public Async Function GetItemsByActivityRate4Async(ActivityRate4 As Guid, Optional IncludeProspectusItemDependantsMask As Int32 = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim loReplyContext As ServerModelListReplyContext(Of ProspectusItemModel) = Await (New ProspectusItemProxy(UseMaster, False)).GetProspectusItemModelListByActivityRate4Async(ActivityRate4, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(loReplyContext, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return loReplyContext

    End Function

End Class
