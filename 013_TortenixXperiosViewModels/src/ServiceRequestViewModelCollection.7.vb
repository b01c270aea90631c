' Refreshes view models from service request models, reusing the VmList entry whose ID matches
' each model's ServiceRequest or creating one, then loading its data and linked tables.
Partial Public Class ServiceRequestViewModelCollection

    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.ServiceRequestModel)) As Task
        Dim VM As ServiceRequestViewModel
        For Each Value In ItemList
            ' If several entries share that ID, only the first is reused.
            VM = VmList.Where(Function(p) p.ID = Value.ServiceRequest).FirstOrDefault
            If VM Is Nothing Then
                VM = New ServiceRequestViewModel(Me, True, Value, Nothing, False)
            Else
                VM.ItemModel = Value
            End If
            Await VM.InitialiseDataloadAsync()
            Await VM.GetLinkedTablesAsync()
        Next
    End Function

End Class
