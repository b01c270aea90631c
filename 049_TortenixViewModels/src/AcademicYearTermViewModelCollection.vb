' Presents academic-year terms as a list of AcademicYearTermViewModel items, filled either from
' proxy replies (one term by ID, or all terms of an academic year) or from a model list handed in
' by a parent. Each item view model is built with this collection as its owner, after which
' selection is reset and change notifications for vmList and vmFilteredList are raised.
' UpdateListAsync pushes pending adds, edits and deletes back through AcademicYearTermProxy in
' ordered phases and reports progress to the parent record card. Lookups are loaded only when the
' collection is not a dependency of another view model.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class AcademicYearTermViewModelCollection
    Inherits ListBaseViewModelCollection(Of AcademicYearTermViewModel)
    Sub New()
    End Sub
    ''' <summary>
    ''' When no ParentViewModel is passed, the record card doubles as the parent view model.
    ''' </summary>
    Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#Region "Loading Data"
    ''' <summary>
    ''' A failed reply leaves the current items in place, because vmList is only cleared inside the
    ''' success branch.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of AcademicYearTermModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each model In ServerReply.ModelList
                Dim vm As AcademicYearTermViewModel
                vm = New AcademicYearTermViewModel(Me, True)
                vm.ItemModelBase = model
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' Nothing compared with an Integer counts as 0, so this test is Count > 0.
        If vmList.Count > Nothing Then
            SetSelected(-1)
        End If
    End Sub
#End Region
#Region "Add item to list"

    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it, so bindings learn of the
    ''' change only through the notifications raised at the end.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of AcademicYearTermModel))
        vmList = New ObjectModel.ObservableCollection(Of AcademicYearTermViewModel)
        For Each item In ItemList
            Dim itemVM As New AcademicYearTermViewModel(Me, True) With {.ItemModel = item}
        Next
        If vmList.Count > Nothing Then
            SetSelected(-1)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The view model's ID is copied from the model's AcademicYearTerm key, which
    ''' RefreshModifiedItem later matches against.
    ''' </summary>
    Public Function Add(ByVal AcademicYearTermModel As AcademicYearTermModel) As AcademicYearTermViewModel
        Dim Vm As New AcademicYearTermViewModel(Me, True) With {.ID = AcademicYearTermModel.AcademicYearTerm, .ItemModelBase = AcademicYearTermModel}
        Return Vm
    End Function
#End Region
#Region "Get an Item"
    Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim _ServerreplyCase As New DataProxy.AcademicYearTermProxy
        Dim _ServerReply = Await _ServerreplyCase.GetAcademicYearTermAsync(ID)
        ' The list is cleared only when the reply succeeds and carries a model; in every case the
        ' reply is returned to the caller.
        If _ServerReply.Success Then
            If _ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim _vm = New AcademicYearTermViewModel(Me, True) With {.ItemModelBase = _ServerReply.Model}
                If Not (IsDependancyViewModel) Then
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return _ServerReply
    End Function
#End Region
#Region "Get Items for FK"

    Public Async Function GetItemsByAcademicYear(ByVal AcademicYear As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of AcademicYearTermModel))
        Dim _ServerreplyCase As New DataProxy.AcademicYearTermProxy
        ' LoadList runs before the lookup step, and lookups are loaded even when the reply failed.
        Dim _ServerReply = Await _ServerreplyCase.GetAcademicYearTermByAcademicYearAsync(AcademicYear)
        LoadList(_ServerReply)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return _ServerReply
    End Function

#End Region
#Region "ViewModels"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim refreshVM = (From List In vmList Where List.ID = ID).FirstOrDefault
        refreshVM.RaisePropertyChanged()
    End Sub
    ''' <summary>
    ''' This function increments the UpdateStages when any item in AcademicYearTerm is added, modified or deleted.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' Count is used as a Boolean, so any nonzero count passes; with 3 flagged items
            ' UpdateStages still rises by just 1.
            If (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x).Count Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a fresh collection through the parameterless constructor, holding one design-mode
    ''' item.
    ''' </summary>
    Public Shared ReadOnly Property AcademicYearTermViewModelCollection_DesignMode As AcademicYearTermViewModelCollection
        Get
            Dim _VmListVM As New AcademicYearTermViewModelCollection
            _VmListVM.vmList.Add(AcademicYearTermViewModel.AcademicYearTermViewModel_DesignMode)
            Return _VmListVM
        End Get
    End Property
#End Region

#Region "Update List"
    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext
        Dim _proxy As New AcademicYearTermProxy
        Dim _AcademicYearTermV3SyncModelList As New List(Of syncAcademicYearTermModel)
        Dim _DeletedVMItems As New List(Of Guid)
        ' Each flagged item is routed one way only: with a lookup view model whose
        ' ModifyProperties is set, it goes to the sync list even if it is deleted; otherwise a
        ' deleted item adds only its key to the delete list. For example, one modified-properties
        ' item and one deleted item without a lookup give one sync entry and one delete key.
        For Each _vm In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If _vm.LKAcademicYearTermViewModel IsNot Nothing AndAlso _vm.LKAcademicYearTermViewModel.ModifyProperties Then
                Dim _model As New syncAcademicYearTermModel
                With _model
                    .AcademicYearTerm = _vm.AcademicYearTerm
                    .AcademicYearTermDsc = _vm.AcademicYearTermDsc
                    .AcademicYear = _vm.AcademicYear
                    .TermNo = _vm.TermNo
                    .FromDate = _vm.FromDate
                    .ToDate = _vm.ToDate
                    .BreakFromDate = _vm.BreakFromDate
                    .BreakToDate = _vm.BreakToDate
                    .DefaultFirstSession = _vm.DefaultFirstSession
                    .DefaultSessions = _vm.DefaultSessions
                    .OpenReporting = _vm.OpenReporting
                End With
                _AcademicYearTermV3SyncModelList.Add(_model)
            Else
                If _vm.ItemModelBase.IsDeleted Then
                    _DeletedVMItems.Add(_vm.AcademicYearTerm)
                End If
            End If
        Next
        ' The sync phases run in order (updates, then deletes), and a failure in either returns at
        ' once, so the full model update below never starts.
        If _AcademicYearTermV3SyncModelList.Count Then
            Dim _ExecuteList = Await _proxy.UpdateAcademicYearTermListToSyncAsync(True, _AcademicYearTermV3SyncModelList)
            ServerReply = _ExecuteList
            If Not ServerReply.Success Then Return ServerReply
        End If

        If _DeletedVMItems.Count Then
            Dim _ExecuteList = Await _proxy.DeleteAcademicYearTermListToSyncAsync(True, _DeletedVMItems)
            ServerReply = _ExecuteList
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' Collects every flagged item's model, including those already sent in the sync phases;
        ' with the two items above, both models are sent here.
        Dim _modelList = (From AcademicYearTermViewModel In vmList Where AcademicYearTermViewModel.ItemModelBase IsNot Nothing AndAlso AcademicYearTermViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select AcademicYearTermViewModel.ItemModel).ToList
        If _modelList.Count Then
            Dim _ExecuteList = Await _proxy.UpdateAcademicYearTermListAsync(_modelList)
            ServerReply = _ExecuteList
            If ServerReply.Success Then
                ' After a successful save, each added or modified item has its lookup model
                ' refreshed from the server, and a failed lookup leaves the old one as it is.
                For Each _VmListVM In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim _Lookup = Await _proxy.AcademicYearTermLookupItemAsync(_VmListVM.AcademicYearTerm)
                    If _Lookup.Success Then If _VmListVM.LKAcademicYearTermViewModel IsNot Nothing Then _VmListVM.LKAcademicYearTermViewModel.LKAcademicYearTermModel = _Lookup.Model
                Next
            End If

            ' UpdateProgress rises whenever models were sent, whether the save succeeded or not.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        ' When nothing was pending, this is the empty ServerReplyContext built at the start.
        Return ServerReply
    End Function
#End Region


#Region "load linked lookups"
    ''' <summary>
    ''' LoadLookups to AcademicYearTerm Collection
    ''' </summary>
    ''' <returns>True</returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Loads nothing and always reports True.
        Return Await System.Threading.Tasks.Task.FromResult(True)
    End Function
#End Region
End Class
