Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region " Implementation of ILookupViewModel "
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' The lookup entry is loaded once; later calls return an empty reply without reloading it
        ' or the other lookups.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using dp As New GroupProxy(UseMaster, False)
            Dim dpreply = Await dp.GroupLookupItemAsync(Me.ID)

            If Not dpreply.Success Then Return dpreply

            ' Set only after a successful reply, so a failed load is retried on the next call.
            LKViewModel = New LKGroupViewModel With {.LKGroupModel = dpreply.Model}

            'load any other lookups
            Await LoadLookupsAsync()

            Return dpreply
        End Using
    End Function

#End Region

#Region " Implementation of IEnumerationViewModel "
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bit 1 of IncludeDependantsMask selects the group's subjects; other bits are not read
        ' here.
        If (IncludeDependantsMask And 1) <> 0 Then
            Await GroupSubjectViewModelCollection.LoadDependantListAsync(ItemModel.GroupSubjectModels)
            GroupSubjectViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.PreserveCurrent)
        End If

        Return Await Task.FromResult(New ServerReplyContext())
    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim dpreply = Await BeforeUpdateProcessUserCodeAsync()

        If dpreply.Success = False Then Return dpreply

        Dim dp As New GroupProxy(UseMaster, False)

        ' With nothing added, modified or deleted, only the after-process hook runs.
        If ItemModel.IsAddedOrModifiedOrDeleted Then

            dpreply = Await BeforeUpdateUserCodeAsync()

            '//update stages
            UpdateStages += 1

            ' UpdateStages rises before this call and UpdateProgress after it, so progress trails
            ' stages by one while the update runs.
            dpreply = Await dp.UpdateGroupModelAsync(ItemModel)

            '//update stages
            UpdateProgress += 1

            '//if the overall progress has failed then exit
            If dpreply.Success = False Then Return dpreply

            dpreply = Await AfterUpdateUserCodeAsync()

            If dpreply.Success = False Then Return dpreply

            'by overriding this flag, record won't be saved any later if no property has been modified
            Modified = False

            '//empty the LookupKey Collection (if one exists), so that it's repopulated with
            '//an accurate (re-read) set of records from the server. This covers the use
            '//case where the record associates / disassociates a product such that whether
            '//it should appear in or not would be changed, irrespective of , the potentially,
            '//changed field values actual LK record.
            Dim lkvmc As LKGroupViewModelCollection = Nothing

            ' The console's lookup collection is refreshed only when it currently holds groups;
            ' otherwise Nothing is passed to UpdateLKDataAsync and no list refresh happens.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKGroupViewModelCollection Then
                lkvmc = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKGroupViewModelCollection)
            End If

            '//do any LK based updates
            Await UpdateLKDataAsync(dp, lkvmc)

            If lkvmc IsNot Nothing Then
                lkvmc.RefreshLookupList()
            End If

            Dim subjectproxy As New GroupSubjectProxy(UseMaster, False)
            '//iterate through all records and allow them to update as needed
            For Each vm In GroupSubjectViewModelCollection.VmFilteredList
                ' Rows without a model are skipped.
                If vm.ItemModel IsNot Nothing Then
                    Await vm.UpdateLKDataAsync(subjectproxy)
                End If
            Next

            '// refresh the dependant lists with the correct (saved) information
            GroupSubjectViewModelCollection.RefreshDependantList()

            RaisePropertyChanged("LKViewModel")

            ' Reached only after the server update and the after-update hook have both succeeded.
            ItemModel.AcceptAllChanges()

        End If

        If dpreply.Success = False Then Return dpreply

        dpreply = Await AfterUpdateProcessUserCodeAsync()

        Return dpreply
    End Function

#End Region

End Class
