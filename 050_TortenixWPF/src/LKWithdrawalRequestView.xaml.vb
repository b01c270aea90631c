''' <summary>
''' The list the Tasks menu opens for the withdrawal requests (TasksViewModel's "WithdrawalRequest" kind, its
''' CommonTaskViewModelCollection as the data context): choosing one selects it.
''' </summary>
Public Class LKWithdrawalRequestView
End Class
