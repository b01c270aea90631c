Imports System.Runtime.CompilerServices

''' <summary>
''' Reads a pupil activity row as the subclass behind it (AuditionApplicantViewModel,
''' HireViewModel, TuitionApplicantViewModel ...), as PupilActivityViewModel.ActivityID does for
''' its category. A row of another subclass throws InvalidCastException.
''' </summary>
Public Module PupilActivityViewModelExtensions

    <Extension>
    Public Function [DirectCast](Of T As Class)(ViewModel As PupilActivityViewModel) As T
        Return DirectCast(CObj(ViewModel), T)
    End Function

End Module
