Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' The single-record part of this application that its lookup loads go through
    ''' (EnsureActivityPlan_ActivityPlanLKLoadedAsync): in this program the record itself.
    ''' </summary>
    Private ReadOnly Property TortenixSingleRecordVMBase As TuitionApplicantViewModel
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The key ActivityPlan_ActivityPlanLK is read by: this application's ActivityPlan.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityPlanLK_ActivityPlan As Guid?
        Get
            Return ActivityPlan
        End Get
    End Property

    ''' <summary>
    ''' Has the lookup named LKName present for its key: when a key is set and the lookup held is
    ''' missing or names another record, the lookup's own loader (Get&lt;LKName&gt;Async) reads it.
    ''' KeyName and KeyPropertyName name the key passed beside them.
    ''' </summary>
    Private Async Function EnsureLKVMRecordExistsAsync(LKName As String, LKViewModel As LKBaseViewModel, KeyName As String, Key As Guid?, KeyPropertyName As String) As Task
        If Key Is Nothing Then Return
        If LKViewModel IsNot Nothing AndAlso LKViewModel.ID = Key.Value Then Return
        Dim Loader = Me.GetType().GetMethod("Get" & LKName & "Async", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing)
        Await CType(Loader.Invoke(Me, Nothing), Task)
    End Function

End Class
