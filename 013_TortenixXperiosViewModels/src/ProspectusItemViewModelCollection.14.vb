' Loads prospectus item lists from the server by venue, additional information form or hire
' information form. Each fetch creates a ProspectusItemProxy with UseMaster and hands the reply to
' LoadListAsync. It then loads lookups unless the collection is a dependency of another view
' model, and returns the reply. A view mode change is pushed to the current item, and edit mode
' starts language loading in the background.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    ''' <summary>
    ''' The mask goes unchanged to the proxy, and ClearList goes unchanged to LoadListAsync.
    ''' </summary>
    Public Overloads Async Function GetItemsByVenueIDAsync(ByVal VenueID As Guid, ByVal Optional IncludeProspectusItemDependantsMask As Integer = 0, ByVal Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim ServerReply = Await New ProspectusItemProxy(UseMaster, False).GetProspectusItemModelListByVenueIDAsync(VenueID, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(ServerReply, ClearList)

        ' Dependency collections skip lookups; otherwise LookupsLoaded keeps the result of
        ' LoadLookupsAsync.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' Callers get the same reply object that LoadListAsync consumed.
        Return ServerReply
    End Function

    Public Overloads Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, ByVal Optional IncludeProspectusItemDependantsMask As Integer = 0, ByVal Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim ServerReply = Await New ProspectusItemProxy(UseMaster, False).GetProspectusItemModelListByAdditionalInformationFormAsync(AdditionalInformationForm, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(ServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function

    Public Overloads Async Function GetItemsByHireInformationFormAsync(ByVal HireInformationForm As Guid, ByVal Optional IncludeProspectusItemDependantsMask As Integer = 0, ByVal Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim ServerReply = Await New ProspectusItemProxy(UseMaster, False).GetProspectusItemModelListByHireInformationFormAsync(HireInformationForm, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(ServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function

    Public Overrides Sub ViewModeChanged()
        ' With no current item, only the notifications and the base call below run.
        If Me.CurrentListViewModel IsNot Nothing Then
            Me.CurrentListViewModel.ViewMode = Me.ViewMode
            SelectedTabIndex = 0

            If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                ' The task is not awaited, so ViewModeChanged returns before LoadLanguagesAsync
                ' completes.
                Task.Run(Async Function()
                             Await LoadLanguagesAsync()
                         End Function)
            End If
        End If

        ' These are raised on every mode change, with or without a current item.
        RaisePropertyChanged(NameOf(NoProspectusItems))
        RaisePropertyChanged("DisplayTemplate")

        ' Base handling runs last, after the current item already has the new mode.
        MyBase.ViewModeChanged()
    End Sub

End Class
