' Keeps a list of activity view models for one contact, filled from ActivityProxy server calls.
' GetItems and SelectLookupActivityAsync each fetch a reply and pass it to LoadList, which
' rebuilds the items only when the reply reports success. DebtorActivityList and
' BookerActivityList filter the loaded items against the ContactID field. Only
' SelectLookupActivityAsync assigns that field, so it must run before the filters are read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class Activity_SelectByContactIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Activity_SelectByContactIDViewModel)

    ''' <summary>
    ''' This is the contact that the debtor and booker filters compare against. GetItems leaves it
    ''' unchanged.
    ''' </summary>
    Dim ContactID As Guid

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Used when there is no record card. Both parent links are cleared and the collection is
    ''' marked as not being a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is passed, the record card also serves as the parent view model.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' A failed reply leaves the existing items in place, yet the selection step below still runs
    ''' whenever the list holds items.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of Activity_SelectByContactIDModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each model In ServerReply.ModelList
                Dim NewViewModel = New Activity_SelectByContactIDViewModel(Me, True) With {.ItemModel = model}
            Next
            ' Change notices are raised once per load, after every model in the reply is
            ' processed.
            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    Public Function Add(ByVal Activity_SelectByContactIDModel As Activity_SelectByContactIDModel) As Activity_SelectByContactIDViewModel
        Dim ViewModel = New Activity_SelectByContactIDViewModel(Me, True) With {.ItemModel = Activity_SelectByContactIDModel}
        Return ViewModel
    End Function


    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        'Not required
    End Sub

    Public Shared ReadOnly Property Activity_SelectByContactIDViewModelCollection_DesignMode As Activity_SelectByContactIDViewModelCollection
        Get
            ' Nothing binds to the container-only constructor, so the design-time collection has
            ' no parents and holds just the design-mode item.
            Dim vmLookupList As New Activity_SelectByContactIDViewModelCollection(Nothing)
            vmLookupList.vmList.Add(Activity_SelectByContactIDViewModel.Activity_SelectByContactIDViewModel_DesignMode)
            Return vmLookupList
        End Get
    End Property

#Region " Custom Properties "
    Public ReadOnly Property DebtorActivityList As IEnumerable(Of Activity_SelectByContactIDViewModel)
        Get
            If vmList Is Nothing Then Return Nothing
            ' Activities with no debtor are excluded. An item whose Debtor equals ContactID
            ' appears here even if its Booker is another contact.
            Return vmList.Where(Function(x) x.Debtor.HasValue AndAlso x.Debtor.Value = ContactID)
        End Get
    End Property
    Public ReadOnly Property BookerActivityList As IEnumerable(Of Activity_SelectByContactIDViewModel)
        Get
            If vmList Is Nothing Then Return Nothing
            Return vmList.Where(Function(x) x.Booker.HasValue AndAlso x.Booker.Value = ContactID)
        End Get
    End Property
#End Region

#Region " Service Calls "

    Public Async Function GetItems(ByVal ContactID As Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectByContactIDModel))
        Dim ActivityProxy As New ActivityProxy
        ' The reply is returned to the caller whether or not it succeeded.
        Dim ServerReply = Await ActivityProxy.SelectByContactIDAsync(ContactID, Language, False)
        LoadList(ServerReply)

        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups are needed, so the task completes at once with True.
        Return Await Task.FromResult(True)
    End Function

    Public Async Function SelectLookupActivityAsync(ByVal ContactID As Guid, ByVal Language As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectByContactIDModel))
        ' The contact is stored before the request, so the filters match the contact that was just
        ' requested.
        Me.ContactID = ContactID
        Dim ActivityProxy As New ActivityProxy
        Dim ServerReply = Await ActivityProxy.SelectLookupActivityAsync(ContactID, Language)
        LoadList(ServerReply)
        Return ServerReply
    End Function

#End Region

End Class
