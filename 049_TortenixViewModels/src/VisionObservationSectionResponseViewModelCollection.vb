' Holds the vision observation section response view models for one record card and moves them
' between the server proxies and the bound UI. Items come from the server through GetItem or the
' two GetItemsBy functions, which fill the list via LoadList and then load lookups, or from an
' owning view model through LoadDependantList. As a dependency view model the collection reads its
' lookup lists from ParentViewModel by property name; otherwise LoadLookups fetches them once.
' UpdateListAsync sends sync updates, then deletions, then the full changed models, and reports
' progress to the parent record card.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class VisionObservationSectionResponseViewModelCollection
    Inherits ListBaseViewModelCollection(Of ViewModels.VisionObservationSectionResponseViewModel)


    Public Sub New()

    End Sub

    ''' <summary>
    ''' When no ParentViewModel is passed, the record card itself becomes the parent, so lookup
    ''' reads in dependency mode go to the record card. IsDependancyViewModel defaults to True, so
    ''' callers must pass False explicitly for a collection that loads its own lookups.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' A failed reply leaves the existing items untouched, but the selection reset at the end still
    ''' runs if the list already holds items.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        'Load our collection here

        If ServerReply.Success Then
            vmList.Clear()

            For Each itm In ServerReply.ModelList
                ' Each new view model is built with this collection as its owner; the loop
                ' variable is only handed the server model.
                Dim newvmItem As New VisionObservationSectionResponseViewModel(Me, True)
                newvmItem.ItemModelBase = itm
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        ' This sits outside the Success block, so it applies on both successful and failed replies
        ' whenever items are present.
        If vmList.Count > 0 Then SetSelected(-1, True)

    End Sub

    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it, so anything bound to the old
    ''' instance only sees the change through the vmList notification raised below.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of VisionObservationSectionResponseModel))
        vmList = New ObservableCollection(Of VisionObservationSectionResponseViewModel)
        For Each VisionObservationSectionResponseModel In ItemList
            Dim newvmItem As New VisionObservationSectionResponseViewModel(Me, True) With {.ItemModel = VisionObservationSectionResponseModel}
        Next

        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The new view model's ID is taken from the model's VisionObservationSectionResponse key, the
    ''' same ID that RefreshModifiedItem matches on.
    ''' </summary>
    Public Function Add(ByVal VisionObservationSectionResponseModel As VisionObservationSectionResponseModel) As VisionObservationSectionResponseViewModel

        Dim newvmItem As New VisionObservationSectionResponseViewModel(Me, True) With {.ID = VisionObservationSectionResponseModel.VisionObservationSectionResponse, .ItemModelBase = VisionObservationSectionResponseModel}
        Return newvmItem

    End Function

    ''' <summary>
    ''' Raising PropertyChanged with an empty name tells bindings that every property of the matched
    ''' item may have changed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds at most one to UpdateStages however many items changed; for example, three modified
    ''' items and one deleted item still raise it by one, and no changed items leave it as it is.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Not ParentRecordCardViewModel Is Nothing Then
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#Region "Lookups"

    Private m_VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
    Public Property VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
        Get
            ' In dependency mode the parent is asked for a property with this exact name, so
            ' renaming the property here or on the parent breaks the lookup.
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKVisionAssignmentItemViewModel))("VisionAssignmentItemLK")
            Return m_VisionAssignmentItemLK
        End Get
        Set(value As List(Of LKVisionAssignmentItemViewModel))
            m_VisionAssignmentItemLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKVisionAssignmentItemViewModel))("AvailableVisionAssignmentItemLK")
            ' Hides archived entries; for example, five lookup entries with two archived yield a
            ' list of three. Outside dependency mode the backing list is the one filled by
            ' LoadLookups.
            Return VisionAssignmentItemLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property

    Private m_VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
    Public Property VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKVisionObservationSectionViewModel))("VisionObservationSectionLK")
            Return m_VisionObservationSectionLK
        End Get
        Set(value As List(Of LKVisionObservationSectionViewModel))
            m_VisionObservationSectionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKVisionObservationSectionViewModel))("AvailableVisionObservationSectionLK")
            ' Applies the same archive filter as AvailableVisionAssignmentItemLK, over the section
            ' lookup list.
            Return VisionObservationSectionLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds a new collection on every read holding one design-time item, for use by designers
    ''' rather than live data.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationSectionResponseViewModelCollection_DesignMode As VisionObservationSectionResponseViewModelCollection
        Get
            Dim newvmItem As New VisionObservationSectionResponseViewModelCollection
            newvmItem.vmList.Add(VisionObservationSectionResponseViewModel.VisionObservationSectionResponseViewModel_DesignMode)
            Return newvmItem
        End Get
    End Property

    ''' <summary>
    ''' The reply is returned whether or not it succeeded; the list is only cleared and rebuilt when
    ''' the server returned a model, so a missing model leaves current items in place.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New DataProxy.VisionObservationSectionResponseProxy
        Dim ServerReply As ServerModelReplyContext(Of VisionObservationSectionResponseModel)

        ServerReply = Await Proxy.GetVisionObservationSectionResponseAsync(ID, False)

        If ServerReply.Success Then
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()

                Dim itm = New VisionObservationSectionResponseViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                If Not Me.IsDependancyViewModel Then
                    ' LoadLookups returns True on every path, so LookupsLoaded ends up True here.
                    Me.LookupsLoaded = Await Me.LoadLookups
                End If

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Loads the list first and lookups second; the reply goes back to the caller unchanged even
    ''' when it failed.
    ''' </summary>
    Public Async Function GetItemsByVisionAssignmentItem(ByVal VisionAssignmentItem As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim Proxy As New DataProxy.VisionObservationSectionResponseProxy
        Dim ServerReply = Await Proxy.GetVisionObservationSectionResponseByVisionAssignmentItemAsync(VisionAssignmentItem, False)
        LoadList(ServerReply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByVisionObservationSection(ByVal VisionObservationSection As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim Proxy As New DataProxy.VisionObservationSectionResponseProxy
        Dim ServerReply = Await Proxy.GetVisionObservationSectionResponseByVisionObservationSectionAsync(VisionObservationSection, False)
        LoadList(ServerReply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Reply starts as a fresh context, which is what the caller receives when no item has changed.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim Proxy As New DataProxy.VisionObservationSectionResponseProxy

        Dim Models As New List(Of syncVisionObservationSectionResponseModel)
        Dim DeleteModels As New List(Of Guid)

        For Each itm In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' The two branches are exclusive: an item whose lookup view model has ModifyProperties
            ' set goes into the sync update list even when it is also flagged deleted, and only
            ' the remaining deleted items go into the delete list.
            If Not itm.LKVisionObservationSectionResponseViewModel Is Nothing AndAlso itm.LKVisionObservationSectionResponseViewModel.ModifyProperties Then
                Dim newItem As New syncVisionObservationSectionResponseModel With
                {
                    .VisionObservationSectionResponse = itm.VisionObservationSectionResponse,
                    .VisionAssignmentItem = itm.VisionAssignmentItem,
                    .VisionObservationSection = itm.VisionObservationSection,
                    .Target = itm.Target,
                    .CPD = itm.CPD
                }
                Models.Add(newItem)
            ElseIf itm.ItemModelBase.IsDeleted Then
                DeleteModels.Add(itm.VisionObservationSectionResponse)
            End If
        Next

        If Models.Count > 0 Then
            ' Sync updates go first; a failure returns at once, so no deletions or full model
            ' updates are sent.
            Reply = Await Proxy.UpdateVisionObservationSectionResponseListToSyncAsync(True, Models, False)
            If Not Reply.Success Then Return Reply
        End If

        If DeleteModels.Count > 0 Then
            ' Deletions are sent only after the sync updates succeeded, and a failure here also
            ' stops before the full model update.
            Reply = Await Proxy.DeleteVisionObservationSectionResponseListToSyncAsync(True, DeleteModels, False)
            If Not Reply.Success Then Return Reply
        End If

        ' Selects the full model of every changed item, including those already sent as sync
        ' updates or deletions above.
        Dim CreateModels = (From VisionObservationSectionResponseViewModel In vmList Where Not VisionObservationSectionResponseViewModel.ItemModelBase Is Nothing AndAlso VisionObservationSectionResponseViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select VisionObservationSectionResponseViewModel.ItemModel).ToList
        If CreateModels.Count > 0 Then
            Reply = Await Proxy.UpdateVisionObservationSectionResponseListAsync(CreateModels, False)

            If Reply.Success Then
                ' After a successful save, each added or modified item has its lookup model
                ' reloaded from the server; failed lookup replies are skipped without affecting
                ' the returned Reply.
                For Each itm In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim CardLookupServerReply = Await Proxy.VisionObservationSectionResponseLookupItemAsync(itm.VisionObservationSectionResponse, False)
                    If CardLookupServerReply.Success Then
                        If Not itm.LKVisionObservationSectionResponseViewModel Is Nothing Then
                            itm.LKVisionObservationSectionResponseViewModel.LKVisionObservationSectionResponseModel = CardLookupServerReply.Model
                        End If
                    End If
                Next
            End If

            ' Progress is counted once per save that had changed models, whether or not the full
            ' update succeeded.
            If Not Me.ParentRecordCardViewModel Is Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return Reply

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before the first await, so a second call made while lookups are still
        ' loading returns True immediately instead of fetching again.
        If Me.LookupsLoaded Then Return True
        Me.LookupsLoaded = True

        ' Dependency view models fetch nothing, since their lookup properties read from
        ' ParentViewModel.
        If Not Me.IsDependancyViewModel Then

            Dim VisionAssignmentItemProxy As New DataProxy.VisionAssignmentItemProxy()
            Dim VisionAssignmentItemServerReply = Await VisionAssignmentItemProxy.VisionAssignmentItemLookupAsync("", False)
            Dim LKVisionAssignmentItemList = New List(Of LKVisionAssignmentItemViewModel)
            If VisionAssignmentItemServerReply.Success Then
                For Each itm In VisionAssignmentItemServerReply.ModelList
                    Dim newvmItem As New LKVisionAssignmentItemViewModel
                    newvmItem.LKVisionAssignmentItemModel = itm
                    LKVisionAssignmentItemList.Add(newvmItem)
                Next
                VisionAssignmentItemLK = LKVisionAssignmentItemList
            Else
                ' A failed reply still leaves an empty list rather than Nothing, so the archive
                ' filter in AvailableVisionAssignmentItemLK has a list to run over.
                VisionAssignmentItemLK = New List(Of LKVisionAssignmentItemViewModel)
            End If

            RaisePropertyChanged("AvailableVisionAssignmentItemLK")
            RaisePropertyChanged("VisionAssignmentItem_DisplayName")
            RaisePropertyChanged("VisionAssignmentItem_DisplayName")

            Dim VisionObservationSectionProxy As New DataProxy.VisionObservationSectionProxy()
            Dim VisionObservationSectionServerReply = Await VisionObservationSectionProxy.VisionObservationSectionLookupAsync("", False)
            Dim LKVisionObservationSectionList = New List(Of LKVisionObservationSectionViewModel)
            If VisionObservationSectionServerReply.Success Then
                For Each itm In VisionObservationSectionServerReply.ModelList
                    Dim newvmItem As New LKVisionObservationSectionViewModel
                    newvmItem.LKVisionObservationSectionModel = itm
                    LKVisionObservationSectionList.Add(newvmItem)
                Next
                VisionObservationSectionLK = LKVisionObservationSectionList
            Else
                ' As with the assignment items, failure yields an empty section list instead of
                ' leaving the previous value.
                VisionObservationSectionLK = New List(Of LKVisionObservationSectionViewModel)
            End If

            RaisePropertyChanged("AvailableVisionObservationSectionLK")
            RaisePropertyChanged("VisionObservationSection_DisplayName")
            RaisePropertyChanged("VisionObservationSection_DisplayName")

        End If

        Return True

    End Function
End Class
