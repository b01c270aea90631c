''' <summary>
''' The list the Tasks menu opens for the change requests (TasksViewModel's "ChangeRequest" kind, its
''' CommonTaskViewModelCollection as the data context): choosing one selects it.
''' </summary>
Public Class LKChangeRequestView
End Class
