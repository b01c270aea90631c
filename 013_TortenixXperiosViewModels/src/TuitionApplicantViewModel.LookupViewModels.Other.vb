' Lines of another version moved out of TuitionApplicantViewModel.LookupViewModels.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel


    Private Async Function LoadDebtorLookupAsync() As Task
        Await EnsureDebtor_DebtorLKLoadedAsync()
    End Function
    Protected Overrides Sub OnParentViewModelChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        ' This method is called when the parent view model has changed
        ' This can be used to do any initialisation that is required after the parent has been set

    End Sub


    ''' <summary>
    ''' Runs whenever this view model raises WorkflowCacheModified; the full cache is passed
    ''' with TuitionApplicant.
    ''' </summary>
    Private Sub TuitionApplicantViewModel_WorkflowCacheModified(WorkflowCache As Dictionary(Of Integer, WorkflowModel)) Handles Me.WorkflowCacheModified
        ' Load the WorkflowCache into the view model observable collection
        WorkflowCollection.LoadWorkflowCache(WorkflowCache, TuitionApplicant)
    End Sub

    Private Sub FaithViewModel_SMSWorkflowModified(WorkflowModel As WorkflowModel) Handles Me.WorkflowModified
        ' A Nothing model is ignored, and only workflow items whose ItemId equals
        ' _TuitionApplicant update the collection.
        If WorkflowModel IsNot Nothing Then
            If WorkflowModel.ItemId = _TuitionApplicant Then
                WorkflowCollection.UpdateWorkflowItem(WorkflowModel)
            End If
        End If
    End Sub

End Class
