' Wraps hire assignment models from the data proxy in view models for a list view and pushes
' pending changes back to the server. The Get methods fetch through a new HireAssignmentProxy,
' rebuild vmList, optionally load lookups, reset the selection and raise change notices for vmList
' and vmFilteredList. UpdateListAsync sends sync records, then deletions, then full models, and
' finally refreshes each saved item's lookup model. IncrementUpdateStages and UpdateListAsync use
' the same pending-change filter, so the parent record card's UpdateStages and UpdateProgress
' counters rise under matching conditions.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Public Class HireAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of HireAssignmentViewModel)

#Region "Constructors..."
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card becomes the parent as well.
    ''' IsDependancyViewModel defaults to True, which makes the Get methods skip LoadLookups.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, _
                    ByVal ParentContainerViewModel As IContainerViewModel, _
                    Optional ByVal ParentViewModel As ICommonViewModel = Nothing, _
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
#End Region

#Region "Private..."
    ''' <summary>
    ''' On a failed reply the current items are kept. The selection reset below still runs whenever
    ''' the list is non-empty, whatever the reply.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireAssignmentModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each HireAssignmentModel As HireAssignmentModel In ServerReply.ModelList
                ' Each view model is constructed with this collection as its parent and is then
                ' given its model.
                Dim HireAssignmentViewModel As New HireAssignmentViewModel(Me, True)
                HireAssignmentViewModel.ItemModelBase = HireAssignmentModel
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub
#End Region

#Region "Public..."

    Public Sub LoadDependantList(ByVal ItemList As List(Of HireAssignmentModel))
        'Overrides ondemand HireAssignment if depedant to avoid loading when not needed.

        vmList = New ObjectModel.ObservableCollection(Of HireAssignmentViewModel)
        For Each item As HireAssignmentModel In ItemList
            Dim HireAssignmentViewModel As New HireAssignmentViewModel(Me, True) With {.ItemModel = item}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Copies the model's HireAssignment key into the view model's ID, which RefreshModifiedItem
    ''' matches on, and returns the new view model.
    ''' </summary>
    Public Function Add(ByVal HireAssignmentModel As HireAssignmentModel) As HireAssignmentViewModel
        Dim HireAssignmentViewModel As New HireAssignmentViewModel(Me, True)
        HireAssignmentViewModel.ID = HireAssignmentModel.HireAssignment
        HireAssignmentViewModel.ItemModelBase = HireAssignmentModel
        Add = HireAssignmentViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' Takes the first item whose ID matches; the notice with an empty property name asks
        ' bindings to re-read every property of that item.
        Dim HireAssignmentViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        HireAssignmentViewModel.RaisePropertyChanged("")
    End Sub


    ''' <summary>
    ''' Adds one stage only when a parent record card exists and at least one item has a model that
    ''' is added, modified or deleted. UpdateListAsync bumps UpdateProgress under the same filter.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel Is Nothing Then Exit Sub
        If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Exit Sub
        ParentRecordCardViewModel.UpdateStages += 1
    End Sub

#End Region

    Public ReadOnly Property DeliveryHours As List(Of ChartStringValuePair)
        Get
            ' Built once and cached. The label rewrite sits inside this check so that labels are
            ' prefixed a single time; a second pass would prefix them again.
            If m_DeliveryHours Is Nothing Then
                m_DeliveryHours = New List(Of ChartStringValuePair)
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "School", .Value = 12})
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "Pupil", .Value = 24})
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "Teacher", .Value = 12})
                m_DeliveryHours.Add(New ChartStringValuePair With {.Label = "Not Used", .Value = 60})

                For Each item In m_DeliveryHours
                    ' Puts the value in front, formatted with #0.#0, then " Mths - " and the
                    ' original label text.
                    item.Label = $"{item.Value:#0.#0} Mths - {item.Label}"
                Next
            End If
            Return m_DeliveryHours
        End Get
    End Property
    Private m_DeliveryHours As List(Of ChartStringValuePair)

    ''' <summary>
    ''' Builds a fresh collection holding the single design-mode item on every read.
    ''' </summary>
    Public Shared ReadOnly Property HireAssignmentViewModelCollection_DesignMode As HireAssignmentViewModelCollection
        Get
            HireAssignmentViewModelCollection_DesignMode = New HireAssignmentViewModelCollection
            HireAssignmentViewModelCollection_DesignMode.vmList.Add(HireAssignmentViewModel.HireAssignmentViewModel_DesignMode)
        End Get
    End Property

#Region "Public Server Interface..."

    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim DataProxy As New HireAssignmentProxy
        Dim ServerReply = Await DataProxy.GetHireAssignmentAsync(ID, False)
        ' The reply is returned whatever its result. The list is replaced only when the call
        ' succeeds and a model comes back.
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim HireAssignmentViewModel As New HireAssignmentViewModel(Me, True)
                HireAssignmentViewModel.ItemModelBase = ServerReply.Model
                If IsDependancyViewModel = False Then
                    ' Only a non-dependency collection loads its own lookups.
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByHireID(ByVal HireID As Guid) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
        Dim DataProxy As New HireAssignmentProxy
        Dim ServerReply = Await DataProxy.GetHireAssignmentByHireIDAsync(HireID, False)
        ' Lookups are loaded after LoadList even if the reply failed.
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByResourceID(ByVal ResourceID As Guid) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
        Dim DataProxy As New HireAssignmentProxy
        Dim ServerReply = Await DataProxy.GetHireAssignmentByResourceIDAsync(ResourceID, False)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Returns the last reply received. If nothing is pending, it returns a new default
    ''' ServerReplyContext.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim DataProxy As New HireAssignmentProxy
        'Add / Modifties...
        Dim syncHireAssignmentModelList As New List(Of syncHireAssignmentModel)
        Dim DeleteylncHireAssignmentModelList As New List(Of Guid)

        For Each HireAssignmentViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' Because this is If/ElseIf, an item whose lookup view model reports ModifyProperties
            ' goes to the sync list even if it is deleted. Only deleted items without that flag
            ' are queued for deletion.
            If HireAssignmentViewModel.LKHireAssignmentViewModel IsNot Nothing AndAlso HireAssignmentViewModel.LKHireAssignmentViewModel.ModifyProperties Then
                Dim syncHireAssignmentModel As New syncHireAssignmentModel
                With syncHireAssignmentModel
                    .HireAssignment = HireAssignmentViewModel.HireAssignment
                    .HireID = HireAssignmentViewModel.HireID
                    .ResourceID = HireAssignmentViewModel.ResourceID
                    .DateProvided = HireAssignmentViewModel.DateProvided
                    .DateReturned = HireAssignmentViewModel.DateReturned
                    .DateReturnDue = HireAssignmentViewModel.DateReturnDue
                    .Notes = HireAssignmentViewModel.Notes
                End With
                syncHireAssignmentModelList.Add(syncHireAssignmentModel)
            ElseIf HireAssignmentViewModel.ItemModelBase.IsDeleted Then
                DeleteylncHireAssignmentModelList.Add(HireAssignmentViewModel.HireAssignment)

            End If

        Next
        ' Sync updates go out before deletions. A failure in either step returns at once, and the
        ' full model update below is skipped.
        If syncHireAssignmentModelList.Count > 0 Then
            ServerReply = Await DataProxy.UpdateHireAssignmentListToSyncAsync(True, syncHireAssignmentModelList, False)
            If Not ServerReply.Success Then
                Return ServerReply
                Exit Function
            End If
        End If
        If DeleteylncHireAssignmentModelList.Count > 0 Then
            ServerReply = Await DataProxy.DeleteHireAssignmentListToSyncAsync(True, DeleteylncHireAssignmentModelList, False)
            If Not ServerReply.Success Then
                Return ServerReply
                Exit Function
            End If
        End If

        ' Uses the same pending filter as above, so deleted items' models are also included in
        ' this full update.
        Dim HireAssignmentModelList As List(Of HireAssignmentModel) = (From HireAssignmentViewModel In vmList.Where(Function(HireAssignmentViewModel) HireAssignmentViewModel.ItemModelBase IsNot Nothing AndAlso HireAssignmentViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted)
                                                                       Select HireAssignmentViewModel.ItemModel).ToList
        If HireAssignmentModelList.Count > 0 Then
            ServerReply = Await DataProxy.UpdateHireAssignmentListAsync(HireAssignmentModelList, False)
            If ServerReply.Success Then
                Dim coll As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKHireAssignmentModel)
                ' After a successful save, each added or modified item gets its lookup model
                ' refetched by its key. The item is left unchanged when the fetch fails or when it
                ' has no lookup view model.
                For Each HireAssignmentViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    coll = Await DataProxy.HireAssignmentLookupItemAsync(HireAssignmentViewModel.HireAssignment, False)
                    If coll.Success Then
                        If HireAssignmentViewModel.LKHireAssignmentViewModel IsNot Nothing Then
                            HireAssignmentViewModel.LKHireAssignmentViewModel.LKHireAssignmentModel = coll.Model

                        End If
                    End If
                Next
            End If
            ' Counts progress once per batch that was sent, even when the save failed.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Has no lookups to load, so it always completes with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

    Public Async Function LoadAssignmentsByResourceAsync(ByVal ResourceID As Guid) As Task(Of ServerReplyContext)
        Dim DataProxy As New HireAssignmentProxy

        ' Filters the lookup query on the resource's ResourceID column, using the GUID as a quoted
        ' string.
        Dim coll = Await DataProxy.HireAssignmentLookupAsync("tblHireAssignment.ResourceID ='" + ResourceID.ToString + "'", False)
        ' The list is replaced before the reply is checked, so a failed lookup leaves an empty
        ' list.
        vmList = New ObjectModel.ObservableCollection(Of HireAssignmentViewModel)
        If coll.Success Then
            For Each modl As LKHireAssignmentModel In coll.ModelList

                Dim Vm = New HireAssignmentViewModel(Me, True)
                Dim lkHA = New LKHireAssignmentViewModel
                lkHA.LKHireAssignmentModel = modl
                ' Unlike the other loaders, each item here gets only a lookup view model and no
                ' ItemModelBase.
                Vm.LKViewModel = lkHA
            Next
        End If

        ' Only vmFilteredList is notified here; no separate vmList notice is raised after the
        ' replacement.
        RaisePropertyChanged("vmFilteredList")
        SetSelected(-1, True)
        Return coll
    End Function

#End Region

End Class
