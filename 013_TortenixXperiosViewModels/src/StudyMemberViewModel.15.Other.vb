Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Matches the NotifyTo handler shape; the observer argument is not used.
    ''' </summary>
    Private Async Sub EnsurePupilID_PupilLKLoadedAsync(ByVal ob As ModelObserver(Of LookupModel, LookupModel))

        Await EnsurePupilID_PupilLKLoadedAsync()

    End Sub
    Private Async Sub EnsurePreviousStudyMember_StudyMemberLKLoadedAsync(ByVal ob As ModelObserver(Of LookupModel, StudyMemberLK))

        Await EnsurePreviousStudyMember_StudyMemberLKLoadedAsync()

    End Sub

    Protected Sub InitLookupObservers()
        MyBase.InitLookupObservers()

        AddHandler PupilLKModel.NotifyTo, AddressOf EnsurePupilID_PupilLKLoadedAsync
        AddHandler PreviousStudyMemberLKModel.NotifyTo, AddressOf EnsurePreviousStudyMember_StudyMemberLKLoadedAsync

    End Sub

    ''' <summary>
    ''' Matches the LoadFromModelAsync handler shape; the observer argument is not used.
    ''' </summary>
    Private Async Sub LoadStudyItemIDsAsync(ob As ModelObserver(Of LookupModel, StudyItemLK))

        Await LoadStudyItemsAsync()

    End Sub
    Private Async Sub LoadWebLinkIDsAsync(ob As ModelObserver(Of LookupModel, WebLinkLK))

        Await LoadWebLinksAsync()

    End Sub

    Protected Sub InitSelectorObservers()
        MyBase.InitSelectorObservers()

        AddHandler StudyItemLKModel.LoadFromModelAsync, AddressOf LoadStudyItemIDsAsync
        AddHandler WebLinkLKModel.LoadFromModelAsync, AddressOf LoadWebLinkIDsAsync

    End Sub

End Class
