' Guards and cascades the removal of a teacher's contracts. Contracts marked for deletion are
' checked against diary records through a DiaryProxy before the delete goes ahead. The current
' contract's FTE, pay scale and agreement children can be marked for deletion alongside it, and a
' separate check reports whether that contract is already referenced by diary entries. Loading by
' ID stores the ID on the view model and then hands over to the loader that takes only the mask.
Imports Tortenix.Xperios.ViewModels
Imports HtmlAgilityPack
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.DataProxy

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel, IActivityClientViewModel

    Public Async Function ValidateContractsAsync() As Task(Of ServerReplyContext)

        ' check if there is any LK Records that refernce a contract agreement that is being removed

        Using dp As New DiaryProxy
            ' Only contracts in the PendingDelete state are checked; contracts in any other state
            ' pass whatever their diary links.
            For Each vm In TeacherContractViewModelCollection.VmList.Where(Function(x) x.ObjectState = DataEnums.ObjectStateEnum.PendingDelete)

                Dim diaryLKList = Await dp.GetDiaryModelListByTeacherContractAsync(vm.TeacherContract)

                ' A failed lookup is returned as the reply rather than being read as "no
                ' references", so validation stops at the first failure.
                If diaryLKList.Success Then
                    If diaryLKList.ModelList.Count > 0 Then
                        Dim err As New ServerReplyContext With {.Success = False}
                        err.SetError(GalsaniaLanguage.GetLanguageString("Error_Label", "Error"), GalsaniaLanguage.GetLanguageString("TeacherContractError", "Teacher Contract cannot be deleted as it is associated with an activity."), "")
                        Return err
                    End If
                Else
                    Return diaryLKList.ToServerReplyContext()
                End If
            Next
        End Using

        ' This default success reply is reached only when no pending-delete contract exists or
        ' none has diary records.
        Return New ServerReplyContext() ' default success

    End Function

    Private Async Function MarkContractDependantsAsDeletedAsync() As Task

        ' Only the filtered list of the current contract is walked, so children outside the filter
        ' keep their state.
        For Each vm In TeacherContractViewModelCollection.CurrentListViewModel.TeacherContractFTEViewModelCollection.VmFilteredList
            ' Children that are not yet loaded are loaded before their state is changed.
            If vm.ItemModel Is Nothing Then
                Dim sr = Await vm.EnsureItemLoadedAsync
            End If
            vm.ObjectState = DataEnums.ObjectStateEnum.PendingDelete
        Next

        For Each vm In TeacherContractViewModelCollection.CurrentListViewModel.TeacherPayScaleViewModelCollection.VmFilteredList
            If vm.ItemModel Is Nothing Then
                Dim sr = Await vm.EnsureItemLoadedAsync
            End If
            vm.ObjectState = DataEnums.ObjectStateEnum.PendingDelete
        Next

        For Each vm In TeacherContractViewModelCollection.CurrentListViewModel.TeacherContractAgreementViewModelCollection.VmFilteredList
            If vm.ItemModel Is Nothing Then
                Dim sr = Await vm.EnsureItemLoadedAsync
            End If
            vm.ObjectState = DataEnums.ObjectStateEnum.PendingDelete
        Next

    End Function

    Private Async Function CheckIfContractInUseAsync() As Task(Of Boolean)
        Using dp As New DiaryProxy

            Dim DiaryLK = Await dp.DiaryLookupByTeacherContractAsync(Me.TeacherContractViewModelCollection.CurrentListViewModel.TeacherContract)
            ' On a lookup failure the error is shown and True is returned, so callers treat the
            ' contract as in use.
            If DiaryLK.Success = False Then
                DisplayErrorMessage("Check If Contract In Use", DiaryLK.ErrorContext, True, Nothing)
                Return True
            Else
                Return DiaryLK.ModelList.Count > 0
            End If

        End Using

    End Function


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first so that the overload taking only the mask loads this record.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function


End Class


End Namespace
