
Partial Public Class CustomerAssociationViewModel
    ''' <summary>
    '''     Ensures the item lk order has been fully loaded
    ''' </summary>
    Public Async Function EnsureCustomerID_CustomerLKLoadedAsync() As System.Threading.Tasks.Task

        Dim lklevel As Core.ILKModelLevel = Me.LKViewModel

        ' Both the lookup level and the argument passed to it are this item's LKViewModel.
        Dim Result As Core.ServerLKModelReplyContext(Of Models.LKCustomerModel) = Await lklevel.GetModelAndLKsAsync(Of Models.LKCustomerModel)(Me.LKViewModel)
        If Result.Success = False Then
            Return
        End If

        ' The returned view model replaces the held one. The cast throws if it is not an
        ' LKCustomerViewModel.
        m_CustomerID_CustomerLK = CType(m_CustomerID_CustomerLK.GetLLViewModel(Result.Model), ViewModels.LKCustomerViewModel)

    End Function


End Class
