' Loads data for a collection of prospectus item view models from the data proxies. The two public
' lookup methods record the venue and contact category, then rebuild the list from the proxy reply
' for the configured language, refresh it and notify bindings. The private helpers fill in one
' item's language, subject and edit-mode details, and cache the other languages.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    Private Async Function LoadProspectusItemDetailAsync(Value As ProspectusItemViewModel) As Threading.Tasks.Task
        Await Value.GetProspectusItemLanguageAsync
        Await Value.GetProspectusItemSubjectAsync
        ' Only edit mode needs the full item; language and subject are always fetched first, in
        ' this order.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Await Value.EnsureItemLoadedAsync()
        End If

    End Function

    Private Async Function LoadLanguagesAsync() As Task
        Await CurrentListViewModel.EnsureItemLoadedAsync()
        ' The language list is fetched once and kept while SupportedLanguages is set; a failed
        ' fetch leaves it Nothing, so the next call tries again.
        If SupportedLanguages Is Nothing Then
            Using LProxy As New LanguageProxy
                Dim Response = Await LProxy.GetLanguageModelListAsync
                If Response.Success = False Then
                    DisplayErrorMessage("LoadAsync Supported Languages", Response.ErrorContext)
                Else
                    ' The configured language is excluded: with en, de and fr returned and en
                    ' configured, the list holds de and fr.
                    SupportedLanguages = Response.ModelList.Where(Function(x) x.Language <> CurrentConfiguration.Language).ToList
                End If
            End Using
        End If

    End Function

    Public Async Function LoadLookupItemsByVenueAsync(VenueID As Guid, ContactCategory As XperiosEnums.ContactCategoryEnum) As Task(Of ServerReplyContext)
        Me.VenueID = VenueID
        Me.ContactCategory = ContactCategory

        Dim myProxy = New ProspectusItemProxy
        Dim Response = Await myProxy.ProspectusItemLookupByVenueIDAsync(VenueID)

        ' On failure VmList keeps its earlier contents, yet the refresh and notification below
        ' still run and the reply goes back to the caller.
        If Response.Success Then
            VmList = New NotifyingList(Of ProspectusItemViewModel)
            For Each item In Response.ModelList.Where(Function(x) x.Language = XperiosViewModel.CurrentConfiguration.Language)
                ' Each model is wrapped in an LKProspectusItemViewModel, and this collection is
                ' passed to the item's constructor.
                Dim prospectusitemcat As New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = item})
            Next
        End If
        RefreshCollectionList()
        RaisePropertyChanged(NameOf(CurrentListViewModel))
        Return Response
    End Function

    Public Async Function LoadLookupItemsByProspectusAsync(VenueID As Guid, ContactCategory As XperiosEnums.ContactCategoryEnum) As Task(Of ServerReplyContext)
        Me.VenueID = VenueID
        Me.ContactCategory = ContactCategory

        Dim myProxy = New ProspectusItemProxy
        ' Same steps as the venue lookup, with the same query by venue ID.
        Dim Response = Await myProxy.ProspectusItemLookupByVenueIDAsync(VenueID)

        If Response.Success Then
            VmList = New NotifyingList(Of ProspectusItemViewModel)
            For Each item In Response.ModelList.Where(Function(x) x.Language = XperiosViewModel.CurrentConfiguration.Language)
                Dim prospectusitemcat As New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = item})
            Next
        End If
        RefreshCollectionList()
        RaisePropertyChanged(NameOf(CurrentListViewModel))
        Return Response
    End Function

End Class
