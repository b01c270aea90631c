' Fetches request connection models filtered by one Guid key and loads them into this collection.
' Each of the four methods follows the same sequence: it builds a new proxy, awaits the filtered
' list, passes it to LoadListAsync, and then loads lookups unless IsDependancyViewModel is set.
' The methods differ only in which proxy query they call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)


    ''' <summary>
    ''' ClearList defaults to False and goes straight to LoadListAsync, which decides whether
    ''' existing items are kept.
    ''' </summary>
    Public Async Function GetItemsByEthnicGroupAsync(EthnicGroup As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim lst As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.RequestConnectionModel)
        ' A new proxy is built on every call, using this collection's UseMaster setting.
        lst = Await New DataProxy.RequestConnectionProxy(Me.UseMaster, False).GetRequestConnectionModelListByEthnicGroupAsync(EthnicGroup)
        Await Me.LoadListAsync(lst, ClearList)
        ' Lookups load only after the list has loaded; for a dependency view model they are
        ' skipped, and LookupsLoaded keeps its previous value.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        ' The caller gets back the same reply context that was loaded into the collection.
        Return lst
     End Function
     
    Public Async Function GetItemsByGenderAsync(Gender As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim lst As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.RequestConnectionModel)
        ' Same sequence as above, filtered by Gender.
        lst = Await New DataProxy.RequestConnectionProxy(Me.UseMaster, False).GetRequestConnectionModelListByGenderAsync(Gender)
        Await Me.LoadListAsync(lst, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return lst
     End Function
     
    Public Async Function GetItemsByPupilIDAsync(PupilID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim lst As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.RequestConnectionModel)
        ' Same sequence as above, filtered by PupilID.
        lst = Await New DataProxy.RequestConnectionProxy(Me.UseMaster, False).GetRequestConnectionModelListByPupilIDAsync(PupilID)
        Await Me.LoadListAsync(lst, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return lst
     End Function
     
    Public Async Function GetItemsByRelationshipTypeAsync(RelationshipType As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionModel))

        Dim lst As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.RequestConnectionModel)
        ' Same sequence as above, filtered by RelationshipType.
        lst = Await New DataProxy.RequestConnectionProxy(Me.UseMaster, False).GetRequestConnectionModelListByRelationshipTypeAsync(RelationshipType)
        Await Me.LoadListAsync(lst, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return lst
     End Function
     
End Class
