''' <summary>
''' A pupil's withdrawal from an activity (PostTransactionViewModel, FinanceManager's
''' PrepareWithdrawalDelegateAsync on the Group, Event and Study cards, in a dialog panel): the
''' pupil's request, the finish date, the leave reason and its details, and the dialog's toolbar.
''' </summary>
Public Class ucFinishPupil
End Class
