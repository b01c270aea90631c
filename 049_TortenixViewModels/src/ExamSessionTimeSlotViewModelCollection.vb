' Holds the list of exam session time slot view models for a parent record card and loads it from
' the server, either by exam session, by exam session applicant or as a single item. It can also
' fill the list from models the caller already has, then save added, modified or deleted items
' back in one batch call. In dependency mode, exam session lookups are read from the parent view
' model by property name. Standalone, they are loaded once through LoadLookups.
' IncrementUpdateStages and UpdateListAsync use the same pending-item filter, so each adds one
' step to the parent's update counters.
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel

Public Class ExamSessionTimeSlotViewModelCollection
	Inherits ListBaseViewModelCollection(Of ExamSessionTimeSlotViewModel)

       ''' <summary>
       ''' Used by the design-mode property, which needs no parents.
       ''' </summary>
       Public Sub New()
           MyBase.New()
       End Sub

       Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                      ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                      Optional ByVal IsDependancyViewModel As Boolean = True)

           Me.ParentRecordCardViewModel = ParentRecordCardViewModel
           ' When no separate parent is given, the record card also serves as the parent that
           ' dependency-mode lookups are read from.
           If ParentViewModel Is Nothing Then
               Me.ParentViewModel = ParentRecordCardViewModel
           Else
               Me.ParentViewModel = ParentViewModel
           End If

           Me.IsDependancyViewModel = IsDependancyViewModel
           Me.ParentContainerViewModel = ParentContainerViewModel
       End Sub

       Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
           If ServerReply.Success Then

               ' The old items are cleared only on success. On a failed reply the existing list
               ' stays, and the count check below can still reselect an item from it.
               vmList.Clear()

               For Each model In ServerReply.ModelList
                   Dim vm As ExamSessionTimeSlotViewModel
                   ' The view model gets this collection as its owner, and no Add call appears
                   ' here. The count check below therefore relies on how that constructor
                   ' registers the item.
                   vm = New ExamSessionTimeSlotViewModel(Me)
                   vm.ItemModelBase = model
               Next
               RaisePropertyChanged("vmList")
               RaisePropertyChanged("vmFilteredList")
           End If
           If vmList.Count > 0 Then
               SetSelected()
           End If
       End Sub

       Public Sub LoadDependantList(ByVal ItemList As List(Of ExamSessionTimeSlotModel))
           ' Assigns a new collection instead of clearing the old one. Bindings see the change
           ' only through the vmList notification raised at the end.
           vmList = New ObservableCollection(Of ExamSessionTimeSlotViewModel)
           For Each model In ItemList
               Dim vm As New ExamSessionTimeSlotViewModel(Me, True) With {.ItemModel = model}
           Next
           If vmList.Count > 0 Then
               SetSelected()
           End If
           RaisePropertyChanged("vmList")
           RaisePropertyChanged("vmFilteredList")
       End Sub

       Public Shadows Function Add(ByVal ExamSessionTimeSlotModel As ExamSessionTimeSlotModel) As ExamSessionTimeSlotViewModel
           Dim vm As New ExamSessionTimeSlotViewModel(Me)
           ' Sets the ID from the model's key before the model is attached, so RefreshModifiedItem
           ' can find this item by ID.
           vm.ID = ExamSessionTimeSlotModel.ExamSessionTimeSlot
           vm.ItemModelBase = ExamSessionTimeSlotModel
           Return vm
       End Function

       Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
           'Tells the item to update itself.
           Dim Item = From List In vmList
                      Where List.ID = ID
                      Select List
           ' Only the first view model whose ID matches is told to refresh.
           Item.FirstOrDefault.RaisePropertyChanged()
       End Sub

       Public Sub IncrementUpdateStages()
           If ParentRecordCardViewModel IsNot Nothing Then
               'Determine if I have any updateable items.
               Dim Items = From vm In vmList
                           Where vm.ItemModelBase IsNot Nothing AndAlso vm.ItemModelBase.IsAddedOrModifiedOrDeleted
                           Select vm
               ' Adds one stage for the whole collection, however many items are pending. For
               ' example, three modified items and one deleted item still add one.
               If Items.Count <> 0 Then
                   ParentRecordCardViewModel.UpdateStages += 1
               End If

           End If
       End Sub

       Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
       Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
           Get
               If IsDependancyViewModel Then
                   ' In dependency mode the parent's list is used and the local field is ignored,
                   ' even after the setter has run.
                   Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
               Else
                   Return m_ExamSessionLK
               End If
           End Get
           Set(value As List(Of LKExamSessionViewModel))
               m_ExamSessionLK = value
           End Set
       End Property
       Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
           Get
               If IsDependancyViewModel Then
                   Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
               Else
                   ' Drops archived sessions. For example, three sessions with one archived give
                   ' two.
                   Return ExamSessionLK.Where(Function(x) x.Archive = False).ToList
               End If
           End Get
       End Property

       Public Shared ReadOnly Property ExamSessionTimeSlotViewModelCollection_DesignMode As ExamSessionTimeSlotViewModelCollection
           Get
               Dim vm As New ExamSessionTimeSlotViewModelCollection
               ' A single design-mode item makes the list show sample data in the designer.
               vm.vmList.Add(ExamSessionTimeSlotViewModel.ExamSessionTimeSlotViewModel_DesignMode)
               Return vm
           End Get
       End Property

#Region "ServerCalls"

       Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
           Dim proxy As New ExamSessionTimeSlotProxy
           Dim reply = Await proxy.GetExamSessionTimeSlotAsync(ID, False)
           If reply.Success AndAlso Not reply.Model Is Nothing Then
               ' The list ends up holding only the fetched item. If the reply fails or has no
               ' model, the list is left unchanged, but the reply is still returned.
               vmList.Clear()
               Dim vm As New ExamSessionTimeSlotViewModel(Me, True)
               vm.ItemModelBase = reply.Model

               If Not Me.IsDependancyViewModel Then
                   Me.LookupsLoaded = Await Me.LoadLookups
               End If

               SetSelected()
               RaisePropertyChanged("vmList")
               RaisePropertyChanged("vmFilteredList")
           End If
           Return reply
       End Function

       Public Async Function GetItemsByExamSession(ByVal ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
           Dim proxy As New ExamSessionTimeSlotProxy
           Dim reply = Await proxy.GetExamSessionTimeSlotByExamSessionAsync(ExamSession, False)
           LoadList(reply)
           ' Lookups are loaded after the list, so views bound to the lookup names are notified
           ' once the data is there.
           If Not Me.IsDependancyViewModel Then
               Me.LookupsLoaded = Await Me.LoadLookups
           End If
           Return reply
       End Function

       Public Async Function GetItemsByExamSessionApplicant(ByVal ExamSessionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
           Dim proxy As New ExamSessionTimeSlotProxy
           Dim reply = Await proxy.GetExamSessionTimeSlotByExamSessionApplicantAsync(ExamSessionApplicant, False)
           LoadList(reply)
           If Not Me.IsDependancyViewModel Then
               Me.LookupsLoaded = Await Me.LoadLookups
           End If
           Return reply
       End Function

       Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
           Dim reply As New ServerReplyContext
           Dim proxy As New ExamSessionTimeSlotProxy
           Dim Items = From vm In vmList
                       Where vm.ItemModelBase IsNot Nothing AndAlso vm.ItemModelBase.IsAddedOrModifiedOrDeleted
                       Select vm.ItemModel
           Dim ItemList = Items.ToList
           ' With nothing pending there is no server call, and a new, empty ServerReplyContext is
           ' returned. The progress counter also stays unchanged, which matches
           ' IncrementUpdateStages adding no stage in that case.
           If ItemList.Count > 0 Then
               reply = Await proxy.UpdateExamSessionTimeSlotListAsync(ItemList, False)
               ' One progress step per batch call, matching the single stage counted by
               ' IncrementUpdateStages.
               If Not ParentRecordCardViewModel Is Nothing Then
                   ParentRecordCardViewModel.UpdateProgress += 1
               End If
           End If
           Return reply
       End Function

       Public Overrides Async Function LoadLookups() As Task(Of Boolean)
           If LookupsLoaded = False Then
               ' The flag is set before the first await, so a second call made while the lookup is
               ' pending returns at once. In dependency mode the flag is set even though nothing
               ' is loaded, because the parent supplies the lookups.
               LookupsLoaded = True
               If Not Me.IsDependancyViewModel Then
                   Dim proxy As New ExamSessionProxy
                   Dim reply = Await proxy.ExamSessionLookupAsync("", False)
                   Dim List As New List(Of LKExamSessionViewModel)
                   If reply.Success Then
                       For Each model In reply.ModelList
                           Dim vm As New LKExamSessionViewModel
                           vm.LKExamSessionModel = model
                           List.Add(vm)
                       Next
                       ExamSessionLK = List
                   Else
                       ' A failed lookup leaves an empty list rather than Nothing, so
                       ' AvailableExamSessionLK can still filter it.
                       ExamSessionLK = New List(Of LKExamSessionViewModel)
                   End If

                   RaisePropertyChanged("AvailableExamSessionLK")
                   RaisePropertyChanged("ExamSession_DisplayName")
                   RaisePropertyChanged("ExamSession_DisplayName")
               End If
           End If
           ' Callers store this result in LookupsLoaded, so the flag stays True after any call.
           Return True
       End Function

#End Region

   End Class
