' Loads the pupil lookup for the current PupilID on demand and caches it, so it is fetched again
' only when the cache is empty or holds a different pupil, then tells bindings about the change.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class PupilExamViewModel
    Inherits ListModifyItemBaseViewModel

    '-----------------------------------------------------------------------
    'Support methods to update lookups...
    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' Re-fetches only when nothing is cached or the cached ID differs from PupilID.
        If Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID Then
            Dim proxy As New PupilProxy
            Dim reply = Await proxy.PupilLookupItemAsync(Me.PupilID, False)
            ' On failure the error is shown and the old cached lookup and its notifications are
            ' left as they were.
            If Not reply.Success Then DisplayErrorMessage("Lookup Pupil", reply.ErrorContext, Nothing) : Exit Function
            Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = reply.Model}
            ' These are raised only after the field is set, so handlers read the new lookup.
            Me.RaisePropertyChanged(NameOf(PupilID_PupilLK))
            Me.RaisePropertyChanged(NameOf(Me.PupilID_DisplayName))
            Me.LookupPopulated(NameOf(Me.PupilID_PupilLK))
        End If
    End Function

End Class
