' Fetches hire records from the server filtered by one Guid key (pupil, remission, resource group,
' resource type or service type) and loads them into this collection. All five methods follow the
' same sequence. A new HireProxy built from UseMaster returns the filtered list, and LoadListAsync
' receives that reply with the caller's ClearList flag. Unless IsDependancyViewModel is set,
' lookups are then loaded and their Boolean result is stored in LookupsLoaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection

    ''' <summary>
    ''' ClearList defaults to False and is passed unchanged to LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' A fresh proxy is created on every call, so no proxy instance is shared between these
        ' methods.
        Dim RC As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(UseMaster, False).GetHireModelListByPupilIDAsync(PupilID)
        Await LoadListAsync(RC, ClearList)

        ' Lookups load only after the list load has finished; when IsDependancyViewModel is True
        ' this step is skipped and LookupsLoaded keeps its previous value.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The server reply is returned whether or not lookups were loaded.
        Return RC
    End Function

    Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim RC As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(UseMaster, False).GetHireModelListByRemissionAsync(Remission)
        Await LoadListAsync(RC, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RC
    End Function

    Public Async Function GetItemsByResourceGroupAsync(ByVal ResourceGroup As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim RC As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(UseMaster, False).GetHireModelListByResourceGroupAsync(ResourceGroup)
        Await LoadListAsync(RC, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RC
    End Function

    Public Async Function GetItemsByResourceTypeAsync(ByVal ResourceType As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim RC As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(UseMaster, False).GetHireModelListByResourceTypeAsync(ResourceType)
        Await LoadListAsync(RC, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RC
    End Function

    Public Async Function GetItemsByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' Same sequence as the methods above, keyed by ServiceType.
        Dim RC As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(UseMaster, False).GetHireModelListByServiceTypeAsync(ServiceType)
        Await LoadListAsync(RC, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return RC
    End Function

End Class
