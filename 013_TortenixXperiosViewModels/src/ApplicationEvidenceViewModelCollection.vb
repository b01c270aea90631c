' Keeps a list of application evidence view models, fills it through ApplicationEvidenceProxy and
' saves changed items back in one batch. Each loader optionally clears VmList, creates an
' ApplicationEvidenceViewModel for each model with this collection passed as its owner, and then
' calls RefreshCollectionList to make the first record current. UpdateListAsync is the save path:
' it sends changed models, runs the after-update hooks on each item, then accepts changes and
' drops deleted items. The parent view models given to the constructor receive UpdateStages and
' UpdateProgress counts, so a caller can track a save that runs in several stages.
Imports Tortenix.Xperios.DataProxy

Public Class ApplicationEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationEvidenceViewModel)

    Public Sub New()
        'Default
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel.
    ''' InitialiseViewModel runs only after all parent fields are set.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub
    Public Sub IncrementUpdateStages()
        If Me.ParentUpdateableViewModel IsNot Nothing Then
            ' This adds at most one stage, however many items changed. Three modified items raise
            ' UpdateStages by 1, and none leaves it unchanged. That matches the single
            ' UpdateProgress step in UpdateListAsync.
            If (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count() <> 0 Then
                Me.ParentUpdateableViewModel.UpdateStages += 1
            End If
        End If
    End Sub
    Public Async Function GetItemAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        Dim serverReply = Await (New ApplicationEvidenceProxy(Me.UseMaster, False)).GetApplicationEvidenceAsync(ID)

        ' A failed reply or a null model leaves VmList as it was. The reply is returned in either
        ' case.
        If serverReply.Success = True AndAlso serverReply.Model IsNot Nothing Then
            ' The list is cleared first, so afterwards it holds only the fetched record.
            Me.VmList.Clear()
            Await New ApplicationEvidenceViewModel(Me, True, serverReply.Model, Nothing, True).InitialiseDataloadAsync
            ' Only a standalone collection loads lookups; a dependency collection skips them.
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If
            RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.SetToFirstRecord)
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return serverReply
    End Function
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of Core.ServerReplyContext)
        Dim serverReply As Core.ServerModelListReplyContext(Of Models.ApplicationEvidenceModel)

        Using proxy = New ApplicationEvidenceProxy(Me.UseMaster, False)
            serverReply = Await proxy.GetApplicationEvidenceListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' For an Integer, Nothing equals 0. Offset 0 therefore clears the list before the
            ' first page loads, while an Offset of 20 appends to the rows already loaded.
            Await LoadListAsync(serverReply, Offset = Nothing)

            Return serverReply.ToServerReplyContext
        End Using
    End Function
    Public Async Function GetItemsByApplicationLineAsync(ApplicationLine As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.ApplicationEvidenceModel))
        Dim serverReply = Await (New ApplicationEvidenceProxy(Me.UseMaster, False)).GetApplicationEvidenceByApplicationLineAsync(ApplicationLine)

        Await LoadListAsync(serverReply, True)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return serverReply
    End Function

    ''' <summary>
    ''' A failed reply leaves VmList untouched, but RefreshCollectionList still runs.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.ApplicationEvidenceModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then Me.VmList.Clear()
            For Each tmpModelItem In ServerReply.ModelList
                Await New ApplicationEvidenceViewModel(Me, True, tmpModelItem, Nothing, True).InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.SetToFirstRecord)
    End Function
    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.ApplicationEvidenceModel)) As Task
        Dim tmpViewModel As ApplicationEvidenceViewModel

        For Each tmpModelItem In ItemList
            ' Items are matched on ApplicationEvidence. A match receives the new model instead of
            ' being duplicated, and items missing from ItemList stay in the list.
            tmpViewModel = Me.VmList.Where(Function(x) x.ApplicationEvidence = tmpModelItem.ApplicationEvidence).FirstOrDefault
            If tmpViewModel Is Nothing Then
                tmpViewModel = New ApplicationEvidenceViewModel(Me, True, tmpModelItem, Nothing, True)
            Else
                tmpViewModel.ItemModel = tmpModelItem
            End If
            ' Each item is initialised before its linked tables are fetched, one item at a time.
            Await tmpViewModel.InitialiseDataloadAsync
            Await tmpViewModel.GetLinkedTablesAsync
        Next

        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.SetToFirstRecord)
    End Function

    Public Async Function UpdateListAsync(Optional ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.Update) As Task(Of Core.ServerReplyContext)
        Dim returnValue As New Core.ServerReplyContext
        Dim tmpModelList As List(Of Models.ApplicationEvidenceModel)

        Dim proxy = New ApplicationEvidenceProxy(Me.UseMaster, False)
        tmpModelList = (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ApplicationEvidenceViewModel) ApplicationEvidenceViewModel.ItemModel).ToList
        ' With nothing to send, the server call and the progress step are skipped.
        ' AfterUpdateProcessUserCodeAsync still runs for every item.
        If tmpModelList.Count > 0 Then
            returnValue = Await proxy.UpdateApplicationEvidenceListAsync(tmpModelList)
            ' The method returns at the first failure, before any changes are accepted.
            If returnValue.Success = False Then Return returnValue

            For Each tmpItemViewModel In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                returnValue = Await tmpItemViewModel.AfterUpdateUserCodeAsync()
                If returnValue.Success = False Then Return returnValue
            Next

            ' One successful batch counts as one progress step.
            If Me.ParentUpdateableViewModel IsNot Nothing Then Me.ParentUpdateableViewModel.UpdateProgress += 1
        End If

        For Each ApplicationEvidenceViewModel In Me.VmList
            returnValue = Await ApplicationEvidenceViewModel.AfterUpdateProcessUserCodeAsync
            If returnValue.Success = False Then
                ' The failing item has Modified cleared, and later items are not processed.
                ApplicationEvidenceViewModel.Modified = False
                Return returnValue
            End If
        Next

        'Cleanup. we remove all active items that have an object state of deleted.
        For Each tmpVm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The ToList copy lets Remove change VmList without disturbing the loop's sequence.
            tmpVm.ItemModel.AcceptAllChanges()
            If tmpVm.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.ToBeDeleted Then
                Me.VmList.Remove(tmpVm)
            End If
        Next

        ' This is the last reply received. If VmList is empty, it is the fresh ServerReplyContext
        ' created at the start.
        Return returnValue
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookups exist for this collection, so the method always reports success.
        Return Await Task.FromResult(True)
    End Function

End Class
