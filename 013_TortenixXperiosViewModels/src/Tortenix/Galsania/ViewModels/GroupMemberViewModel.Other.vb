Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Core.MediaRenderEngine.MediaContext
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.ViewModels.PupilActivityViewModel
Imports SkiaSharp

Namespace Global.Tortenix.Galsania.ViewModels
Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Builds the audition applicant lookup view model at most once. The guards run in a fixed
    ''' order: designer, then loading readiness, then the cached instance. Nothing is created while
    ''' designing or before the view model is ready to load. The body contains no Await, so the
    ''' returned task has already completed when the call returns.
    ''' </summary>
    Public Async Function EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync() As Task
        If Me.IsDesigning Then
            Exit Function
        End If

        If Not Me.ReadyForLoading Then
            Exit Function
        End If

        ' Once the wrapper exists it is never replaced here. A changed model lookup is not picked
        ' up by calling this again.
        If Me._lkAuditionApplicant_AuditionApplicant IsNot Nothing Then
            Exit Function
        End If

        ' When the model lookup is Nothing, the field stays Nothing. A later call therefore tries
        ' again instead of caching an empty result.
        If AuditionApplicant_AuditionApplicantModelLK IsNot Nothing Then
            ' The wrapper receives this view model together with the model lookup.
            Me._lkAuditionApplicant_AuditionApplicant = New LKAuditionApplicantViewModel(Me, AuditionApplicant_AuditionApplicantModelLK)
        End If
    End Function

End Class
End Namespace
