''' <summary>
''' The lookup rows that link a pupil activity to its plan's diary (PupilActivityViewModel's
''' LKTaskViewModelCollection): its own lookup row, once it has one.
''' </summary>
Public Class PupilActivityLinkViewModelCollection

    Public ReadOnly Property VmList As New List(Of ILKBaseViewModel)

    Public Sub New(LKViewModel As ILKBaseViewModel)
        If LKViewModel IsNot Nothing Then VmList.Add(LKViewModel)
    End Sub

End Class
