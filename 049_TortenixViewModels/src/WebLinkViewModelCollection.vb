' Holds WebLinkViewModel items for a parent record card, filling vmList from WebLinkProxy replies
' or from a supplied model list. Each item is built with this collection as its owner. After a
' rebuild the code calls SetSelected(-1, True) and raises change notifications for vmList and
' vmFilteredList. Saving sends only items whose base model is added, modified or deleted, in one
' UpdateWebLinkListAsync call, and IncrementUpdateStages applies the same test to the parent's
' UpdateStages. Lookups load only for collections that are not dependencies, and LoadLookups here
' simply returns True.
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Microsoft.VisualBasic
Imports System.Collections.ObjectModel

''' <summary>Single layer collection class</summary>
Public Class WebLinkViewModelCollection
    Inherits ListBaseViewModelCollection(Of WebLinkViewModel)

#Region "Constructors"
    ''' <summary>
    ''' Parents stay unset, so ParentRecordCardViewModel is Nothing and IncrementUpdateStages and
    ''' UpdateListAsync leave parent counters untouched.
    ''' </summary>
    Public Sub New()
        'For WebLinkViewModelCollection_DesignMode, 
    End Sub


    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no explicit parent view model, the record card also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Distribute Base Model Result Set"
    ''' <summary>
    ''' On a failed reply vmList keeps its old items and no notifications are raised, yet selection
    ''' still runs if those old items exist.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of WebLinkModel))

        If ServerReply.Success Then
            vmList.Clear()
            For Each vm In ServerReply.ModelList
                Dim LinkViewModel As New WebLinkViewModel(Me, True) With {.ItemModelBase = vm}
            Next
            'Raise Changes complete
            RaisePropertyChanged("vmList")
            'Raise Changes complete
            RaisePropertyChanged("vmFilteredList")
        End If
        If Me.vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    'Load the List with the Dependant List
    Public Sub LoadDependantList(ItemList As List(Of WebLinkModel))
        ' Replaces the collection object rather than clearing it, so anything holding the previous
        ' ObservableCollection keeps the old instance; items here get ItemModel instead of
        ' ItemModelBase.
        vmList = New ObservableCollection(Of WebLinkViewModel)
        For Each Item In ItemList
            Dim LinkViewModel As New WebLinkViewModel(Me, True) With {.ItemModel = Item}
        Next
        ' Selection here runs before the notifications, the reverse of LoadList.
        If Me.vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        'Raise Changes complete
        RaisePropertyChanged("vmFilteredList")
    End Sub


    Public Function Add(WebLinkModel As WebLinkModel) As WebLinkViewModel
        ' The item ID comes from the model's WebLink value, which RefreshModifiedItem matches
        ' against.
        Return New WebLinkViewModel(Me, True) With {.ID = WebLinkModel.WebLink, .ItemModelBase = WebLinkModel}
    End Function
#End Region

#Region "Event Handlers"

    ''' <summary>Refreshes an element in the collection after a save.</summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Matches on the ID set in Add, taking the first item if several share it.
        Dim vm = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        vm.RaisePropertyChanged("")
        Exit Sub
    End Sub
#End Region
    ''' <summary>Increment the parent view model's update stages</summary>
    Sub IncrementUpdateStages()
        If ParentRecordCardViewModel Is Nothing Then Exit Sub
        ' One call raises UpdateStages by at most 1, however many items are flagged; with none
        ' flagged it stays unchanged.
        If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Exit Sub
        ParentRecordCardViewModel.UpdateStages += 1
    End Sub
#Region "Design Mode"
    Public Shared ReadOnly Property WebLinkViewModelCollection_DesignMode As WebLinkViewModelCollection
        Get
            Dim vmItem = New WebLinkViewModelCollection
            vmItem.vmList.Add(WebLinkViewModel.WebLinkViewModel_DesignMode)
            Return vmItem
        End Get
    End Property
#End Region
    ''' <summary>Get Filtered List of the View Model List, latest expiry first</summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of WebLinkViewModel)
        ' OrderByDescending is deferred, so vmList itself is not reordered and the sort reruns on
        ' each enumeration.
        Return vmList.OrderByDescending(Function(x) x.ExpiresDateTime)
    End Function

    Public ReadOnly Property Expires_ColLabel As String
        Get
            ' Each label passes a key plus the English text shown beside it.
            Return Language.GetLanguageString("Expires_ColLabel", "Expires")
        End Get
    End Property

    Public ReadOnly Property OpenDate_ColLabel As String
        Get
            Return Language.GetLanguageString("OpenDate_ColLabel", "Open Date")
        End Get
    End Property

    Public ReadOnly Property Info_ColLabel As String
        Get
            Return Language.GetLanguageString("Info_ColLabel", "Info")
        End Get
    End Property

    ''' <summary>
    ''' When the call fails or returns no model, the reply comes back unchanged and vmList is left
    ''' as it was.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of WebLinkModel)
        Dim SvrProxy = New WebLinkProxy()
        ServerReply = Await SvrProxy.GetWebLinkAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model Is Nothing Then Return ServerReply
            vmList.Clear()
            'Populate list
            Dim vm = New WebLinkViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
            ' Dependency collections never set LookupsLoaded here.
            If IsDependancyViewModel Then
                'Dependant View Model Collections dont load lookups
            Else
                LookupsLoaded = Await LoadLookups()
            End If
            'Set Select first item
            SetSelected(-1, True)
            'Raise Changes complete
            RaisePropertyChanged("vmList")
            'Raise Changes complete
            RaisePropertyChanged("vmFilteredList")
        End If
        Return ServerReply
    End Function
    ''' <summary>Gets a list of Links by WebLinkType , WebLinkKey</summary>
    ''' <remarks>Returns zero items if not found</remarks>
    Public Async Function GetItemsByWebLinkTypeWebLinkKey(WebLinkType As Integer, WebLinkKey As Guid) As Task(Of ServerModelListReplyContext(Of WebLinkModel))
        Dim ServerReply As ServerModelListReplyContext(Of WebLinkModel)
        Dim SvrProxy = New WebLinkProxy()
        ServerReply = Await SvrProxy.GetWebLinkByWebLinkTypeWebLinkKeyAsync(WebLinkType, WebLinkKey, False)
        ' LoadList runs before lookups, and the reply is returned even when unsuccessful, so
        ' callers must check Success.
        LoadList(ServerReply)
        If IsDependancyViewModel Then
            'Dependant View Model Collections dont load lookups
        Else
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        ' If nothing is flagged, this new context is returned and no server call is made.
        Dim ServerReply As New ServerReplyContext
        'Save Collection
        Dim SvrProxy = New WebLinkProxy
        ' Items are chosen by their ItemModelBase flags, but the ItemModel of each is what gets
        ' sent.
        Dim RemainingModels = vmList.Where(Function(WebLinkViewModel) Not WebLinkViewModel.ItemModelBase Is Nothing AndAlso WebLinkViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(WebLinkViewModel) WebLinkViewModel.ItemModel).ToList
        If RemainingModels.Count > 0 Then
            ServerReply = Await SvrProxy.UpdateWebLinkListAsync(RemainingModels, False)
            ' UpdateProgress rises by one per batch save, not per item.
            If Not ParentRecordCardViewModel Is Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Completes at once with True, so LookupsLoaded becomes True wherever this is awaited.
        Return Await Task.FromResult(True)
    End Function

End Class
