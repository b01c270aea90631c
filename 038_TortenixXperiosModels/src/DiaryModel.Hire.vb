''' <summary>
''' The resource an entry has the use of through a hire, which a hire's withdrawal clears from the
''' entries of the list's parent (PupilActivityViewModelCollection.WithdrawalPupilActivityAsync); not
''' stored.
''' </summary>
Partial Public Class DiaryModel

    Public Property HiredResource As Guid?

End Class
