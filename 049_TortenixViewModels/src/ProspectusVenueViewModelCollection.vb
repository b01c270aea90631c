''' <summary>
''' Holds a list of ProspectusVenue view models and fills it from server replies fetched through a
''' ProspectusVenue proxy, by single ID, by venue or by prospectus, or from a list of models
''' supplied by the caller. Saving is done by UpdateListAsync in three stages: sync, delete, then a
''' full update. It reports stage and progress counts to the parent record card. The
''' IsDependancyViewModel flag decides where the Prospectus lookups come from. When it is True they
''' are read from the parent view model by property name. When it is False this collection loads
''' them itself through LoadLookups after each fetch.
''' </summary>
Public Class ProspectusVenueViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of ProspectusVenueViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Empty Constructor
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' When no separate parent is given, ParentViewModel falls back to the record card.
    ''' Dependency-mode lookups are then read from the record card. IsDependancyViewModel defaults
    ''' to True, so callers must pass False explicitly for this collection to load its own lookups.
    ''' </summary>
    Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                   ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                   Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
            Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Load the list
    ''' </summary>
    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.ProspectusVenueModel))

        ' A failed reply leaves the current items untouched. A successful one clears vmList first,
        ' so a reload replaces earlier entries instead of appending to them.
        If ServerReply.Success Then
            vmList.Clear()
            For Each model In ServerReply.ModelList
                Dim vm = New ProspectusVenueViewModel(Me, True)
                vm.ItemModelBase = model
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' This check sits outside the Success block, so SetSelected still runs on a failed reply
        ' if earlier items remain.
        If vmList.Count > 0 Then
            SetSelected(intSelectedIndex:=-1)
        End If

    End Sub

    ''' <summary>
    ''' This assigns a new ObservableCollection rather than clearing the old one. The "vmList"
    ''' notification is what lets bindings pick up the new instance. A Nothing ItemList makes the
    ''' For Each throw.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of Models.ProspectusVenueModel))
        vmList = New System.Collections.ObjectModel.ObservableCollection(Of ProspectusVenueViewModel)
        For Each item In ItemList
            ' Unlike LoadList, this assigns ItemModel rather than ItemModelBase.
            Dim vm = New ProspectusVenueViewModel(Me, True) With {.ItemModel = item}
        Next
        If vmList.Count > 0 Then
            SetSelected(intSelectedIndex:=-1)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' adds another entry
    ''' </summary>
    Public Function Add(ProspectusVenueModel As Models.ProspectusVenueModel) As ProspectusVenueViewModel
        ' The view model's ID is taken from the model's ProspectusVenue value, which
        ' RefreshModifiedItem later matches against.
        Dim ProspectusVenueViewModel As New ProspectusVenueViewModel(Me, True) With {.ID = ProspectusVenueModel.ProspectusVenue,
                                                                          .ItemModelBase = ProspectusVenueModel}
        Return ProspectusVenueViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first view model with a matching ID is refreshed. An unknown ID does nothing.
        Dim vm = (From List In vmList Where List.ID = ID).FirstOrDefault()
        If vm IsNot Nothing Then vm.RaisePropertyChanged("")
    End Sub

#End Region

#Region "Public Properties"


    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' Count is used as a Boolean, so any non-zero count is True. The stage counter rises
            ' by exactly 1 per call, whether one item or five have changes, and stays the same
            ' when none do.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                        x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count Then

                ParentRecordCardViewModel.UpdateStages = ParentRecordCardViewModel.UpdateStages + 1.0#
            End If
        End If
    End Sub
    ''' <summary>
    ''' returns the collection of all Prospectus
    ''' </summary>
    Private m_ProspectusLK As List(Of LKProspectusViewModel)
    Public Property ProspectusLK As List(Of LKProspectusViewModel)
        Get
            ' In dependency mode the getter ignores m_ProspectusLK and reads the parent's
            ' "ProspectusLK" by name. A value set through the setter is then never returned.
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKProspectusViewModel))("ProspectusLK")
            Else
                Return m_ProspectusLK
            End If
        End Get
        Set(value As List(Of LKProspectusViewModel))
            m_ProspectusLK = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a list of getActive Prospectus
    ''' </summary>
    Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKProspectusViewModel))("AvailableProspectusLK")
            Else
                ' Keeps only entries whose Archive is False. This needs ProspectusLK to be filled
                ' by LoadLookups first; otherwise Where is called on Nothing and throws.
                Return ProspectusLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a collection for design-time display by adding the design-mode item straight to
    ''' vmList, with no parents and no server call.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusVenueViewModelCollection_DesignMode As ProspectusVenueViewModelCollection
        Get
            Dim vm = New ProspectusVenueViewModelCollection
            vm.vmList.Add(ProspectusVenueViewModel.ProspectusVenueViewModel_DesignMode)
            Return vm
        End Get
    End Property

#End Region

#Region "Server Calls"

#Region "GetItem"
    ''' <summary>
    ''' Call the sever to get the list of ProspectusVenueViewModel
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim proxy As New DataProxy.ProspectusVenueProxy

        Dim ServerReply = Await proxy.GetProspectusVenueAsync(ProspectusVenue:=ID)
        If ServerReply.Success Then
            ' A successful reply with no Model leaves the list as it was. The reply is still
            ' returned, so callers must check Model themselves.
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim vm = New ProspectusVenueViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                If IsDependancyViewModel = False Then
                    ' Lookups load only after the item is in place, and only when this collection
                    ' owns them.
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(intSelectedIndex:=-1)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply

    End Function
#End Region

#Region "GetItemsByVenueID"
    ''' <summary>
    ''' Call the sever to get the list of ProspectusVenueViewModels
    ''' </summary>
    Public Async Function GetItemsByVenueID(VenueID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.ProspectusVenueModel))
        Dim proxy As New DataProxy.ProspectusVenueProxy

        Dim ServerReply = Await proxy.GetProspectusVenueByVenueIDAsync(VenueID:=VenueID)
        ' LoadList does nothing on a failed reply, but lookups are still requested below either
        ' way.
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function
#End Region

#Region "GetItemsByProspectus"
    ''' <summary>
    ''' Call the sever to get the list of ProspectusVenueViewModels
    ''' </summary>
    Public Async Function GetItemsByProspectus(Prospectus As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.ProspectusVenueModel))
        Dim proxy As New DataProxy.ProspectusVenueProxy

        ' Same flow as GetItemsByVenueID, differing only in the proxy query.
        Dim ServerReply = Await proxy.GetProspectusVenueByProspectusAsync(Prospectus:=Prospectus)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
#End Region

#Region "UpdateList"
    ''' <summary>
    ''' Update anything that has been updated
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' If nothing has changed, none of the three calls run and this default reply is returned.
        ' Otherwise the caller receives the reply of the last call made.
        Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext

        Dim proxy As New DataProxy.ProspectusVenueProxy

        Dim syncProspectusVenueModels As New List(Of Models.syncProspectusVenueModel)

        Dim DeleteProspectusVenueIDs As New List(Of Guid)

        For Each ProspectusVenueViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())
            ' A deleted item goes to the delete list, never to sync. Added or modified items
            ' that do not qualify for sync go to neither list and are sent only by the full
            ' update below.
            If ProspectusVenueViewModel.LKProspectusVenueViewModel IsNot Nothing AndAlso ProspectusVenueViewModel.LKProspectusVenueViewModel.ModifyProperties = True AndAlso Not ProspectusVenueViewModel.ItemModelBase.IsDeleted() Then

                Dim SyncProspectusVenueModel = New Models.syncProspectusVenueModel With
                                                         {.ProspectusVenue = ProspectusVenueViewModel.ProspectusVenue,
                                                          .Prospectus = ProspectusVenueViewModel.Prospectus,
                                                          .VenueID = ProspectusVenueViewModel.VenueID}

                syncProspectusVenueModels.Add(SyncProspectusVenueModel)

            ElseIf ProspectusVenueViewModel.ItemModelBase.IsDeleted() Then
                ' we don't need to worry about added and deleted as adding and deleteing has to be done from
                ' here
                DeleteProspectusVenueIDs.Add(ProspectusVenueViewModel.ProspectusVenue)
            End If
        Next

        ' Example: A is modified and its LK view model has ModifyProperties True, B is deleted,
        ' and C is added with no LK view model. A goes to this sync call, B to the delete call,
        ' and C to neither. The full update below still sends the models of all three.
        If syncProspectusVenueModels.Count > 0 Then
            ServerReply = Await proxy.UpdateProspectusVenueListToSyncAsync(RecordInSync:=True,
                                                             syncProspectusVenueModels:=syncProspectusVenueModels)
            ' A failure here returns at once, so the delete and full-update stages are skipped.
            If ServerReply.Success = False Then Return ServerReply
        End If

        If DeleteProspectusVenueIDs.Count > 0 Then
            ServerReply = Await proxy.DeleteProspectusVenueListToSyncAsync(RecordInSync:=True,
                                                                            syncProspectusVenueGuids:=DeleteProspectusVenueIDs)

            If ServerReply.Success = False Then Return ServerReply
        End If

        ' This reapplies the same filter as the loop above, so deleted items are included here as
        ' well as in the delete list.
        Dim ProspectusVenueModelList = vmList.
                                                    Where(Function(ProspectusVenueViewModel) ProspectusVenueViewModel.ItemModelBase IsNot Nothing AndAlso
                                                                  ProspectusVenueViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted()).
                                                    Select(Function(ProspectusVenueViewModel) ProspectusVenueViewModel.ItemModel).ToList

        If ProspectusVenueModelList.Count > 0 Then
            ServerReply = Await proxy.UpdateProspectusVenueListAsync(ProspectusVenueModels:=ProspectusVenueModelList)

            If ServerReply.Success Then

                For Each ProspectusVenueViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                                               x.ItemModelBase.WasAddedOrModified)

                    ' One lookup request is awaited per added or modified item, in order. A failed
                    ' lookup is skipped silently and does not change the returned reply.
                    Dim ServerLKReply = Await proxy.ProspectusVenueLookupItemAsync(ID:=ProspectusVenueViewModel.ProspectusVenue)
                    If ServerLKReply.Success Then
                        If ProspectusVenueViewModel.LKProspectusVenueViewModel IsNot Nothing Then ProspectusVenueViewModel.LKProspectusVenueViewModel.LKProspectusVenueModel = ServerLKReply.Model
                    End If

                Next

            End If

            ' Progress rises by 1 whenever the full update is attempted, whether it succeeded or
            ' not.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress = ParentRecordCardViewModel.UpdateProgress + 1.0#
            End If

        End If

        Return ServerReply
    End Function

#End Region

#Region "Lookups"
    ''' <summary>
    ''' loads the lookup tables
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the first await, so a second call made while the request is
        ' pending returns True without loading again.
        If LookupsLoaded = False Then
            LookupsLoaded = True
            If IsDependancyViewModel = False Then
                Dim proxy As New DataProxy.ProspectusProxy
                ' Only the non-dependency path contacts the server. In dependency mode the flag is
                ' set and True is returned without loading anything.
                Dim ServerReply = Await proxy.ProspectusLookupAsync("")

                ' A fresh empty list is assigned before the reply is checked. A failed request
                ' therefore leaves an empty lookup list rather than Nothing, and
                ' AvailableProspectusLK can still filter it.
                ProspectusLK = New List(Of LKProspectusViewModel)
                If ServerReply.Success Then

                    For Each model In ServerReply.ModelList
                        Dim vm = New LKProspectusViewModel With {.LKProspectusModel = model}
                        ProspectusLK.Add(vm)
                    Next

                End If

                RaisePropertyChanged("AvailableProspectusLK")

                RaisePropertyChanged("Prospectus_DisplayName")

                RaisePropertyChanged("Prospectus_DisplayName")

            End If
        End If
        ' True is returned even when the lookup request failed, so callers that store this result
        ' cannot tell success from failure.
        Return True
    End Function
#End Region

#End Region

End Class
