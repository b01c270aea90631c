''' <summary>
''' The remission evidence of one tuition application, looked up for its contact: loads the
''' application's evidence list (RemissionEvidenceViewModelCollection) once, through the
''' application's own EnsureRemissionEvidenceLoadedAsync.
''' </summary>
Public Class TuitionApplicantRemissionEvidenceViewModel

    Public Sub New(TuitionApplicant As TuitionApplicantViewModel)
        EvidenceContext = TuitionApplicant
    End Sub

    ''' <summary>The application whose evidence this view model loads.</summary>
    Public ReadOnly Property EvidenceContext As TuitionApplicantViewModel

    Public Async Function LoadEvidenceAsync(Request As LoadEvidenceRequest) As Task(Of LoadEvidenceReply)
        Dim TuitionApplicant As TuitionApplicantViewModel = CType(Request.Context, TuitionApplicantViewModel)
        Return New LoadEvidenceReply With {.ServerResponse = Await TuitionApplicant.EnsureRemissionEvidenceLoadedAsync()}
    End Function

End Class
