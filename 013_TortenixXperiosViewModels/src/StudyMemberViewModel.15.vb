Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region "Methods"

    Private Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

#End Region

#Region "Create,Update,Delete"


    Protected Async Function UpdateAsync() As Task(Of ServerReplyContext)

        ' A reply whose Success is false stops the update before anything is sent to the proxy.
        Dim result = Await BeforeUpdateUserCodeAsync()
        If Not result.Success Then Return result

        Dim proxy As New DataProxy.StudyMemberProxy(UseMaster, False)
        result = Await proxy.UpdateStudyMemberModelAsync(ItemModel)
        If Not result.Success Then Return result

        result = Await AfterUpdateUserCodeAsync()
        If Not result.Success Then Return result

        ' Cleared only after the save and the after-update hook both succeed; any earlier failure
        ' returns with Modified still True.
        Modified = False

        ' Runs after Modified is cleared, and its outcome does not change the returned result.
        Await UpdateLKDataAsync(proxy)

        Return result

    End Function

#End Region

#Region "Load master data code"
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

    Protected Async Function LoadLookupDataBoundAsync() As Task(Of Boolean)

        Await LoadLookupsAsync()

        ' Set only once LoadLookupsAsync has finished, so it never marks lookups loaded part-way.
        LookupsLoaded = True

        Return True

    End Function

#End Region

#Region "Load selector data"

    Private Async Sub LoadAuditionApplicantLKAsync()

        Await EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()

    End Sub

    Private Async Sub LoadDebtorLKAsync()

        Await EnsureDebtor_DebtorLKLoadedAsync()

    End Sub

    Private Async Sub LoadInvoiceTransLKAsync()

        Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()

    End Sub

#End Region        

End Class
