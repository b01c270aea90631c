' Four lookups fetch tuition-applicant lookup models from TuitionApplicantProxy, each filtered by
' one Guid (service type, subject, subsidy or teacher ID). Every model is wrapped in a
' TuitionApplicantViewModel whose parent is this collection. All four follow the same path:
' optionally clear VmList, call the proxy with Me.UseMaster, return early on failure, then wrap
' and load each model in turn. Passing ClearList False lets successive lookups merge into one
' list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection


    Public Overloads Async Function GetLookupByServiceTypeAsync(ByVal ServiceType As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so with ClearList True a failed lookup leaves
        ' VmList empty rather than holding earlier results.
        If ClearList Then Me.VmList.Clear()
        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using proxier As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim replyCtx = Await proxier.TuitionApplicantLookupByServiceTypeAsync(ServiceType)
            ' On failure the proxy's reply is converted and returned, and no models are wrapped.
            If replyCtx.Success = False Then Return replyCtx.ToServerReplyContext

            For Each model In replyCtx.ModelList
                ' With ClearList False, a model whose ID already matches an item in VmList is
                ' skipped. For example, adding subject results after teacher results keeps one
                ' view model per applicant. With ClearList True, no ID check runs.
                If ClearList = False AndAlso (Me.VmList.Any(Function(t) t.ID = model.ID)) Then Continue For

                'Add to ViewModel List..
                Dim tmpVm = New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = model}, False)
                ' Each data load is awaited before the next model is wrapped, so loads run one at
                ' a time in reply order.
                Await tmpVm.InitialiseDataloadAsync()
            Next

        End Using

        ' The success path returns a new ServerReplyContext, not the proxy's reply.
        Return New ServerReplyContext
    End Function


    Public Overloads Async Function GetLookupBySubjectAsync(ByVal Subject As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using proxier As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim replyCtx = Await proxier.TuitionApplicantLookupBySubjectAsync(Subject)
            If replyCtx.Success = False Then Return replyCtx.ToServerReplyContext

            For Each model In replyCtx.ModelList
                ' This is the same merge rule as in GetLookupByServiceTypeAsync, here applied to
                ' subject results.
                If ClearList = False AndAlso (Me.VmList.Any(Function(t) t.ID = model.ID)) Then Continue For

                'Add to ViewModel List..
                Dim tmpVm = New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = model}, False)
                Await tmpVm.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function


    Public Overloads Async Function GetLookupBySubsidyAsync(ByVal Subsidy As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using proxier As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim replyCtx = Await proxier.TuitionApplicantLookupBySubsidyAsync(Subsidy)
            ' A failed subsidy lookup returns here. If the list was cleared first, it stays empty.
            If replyCtx.Success = False Then Return replyCtx.ToServerReplyContext

            For Each model In replyCtx.ModelList
                If ClearList = False AndAlso (Me.VmList.Any(Function(t) t.ID = model.ID)) Then Continue For

                'Add to ViewModel List..
                Dim tmpVm = New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = model}, False)
                Await tmpVm.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function


    Public Overloads Async Function GetLookupByTeacherIDAsync(ByVal TeacherID As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using proxier As New TuitionApplicantProxy(Me.UseMaster, False)

            Dim replyCtx = Await proxier.TuitionApplicantLookupByTeacherIDAsync(TeacherID)
            If replyCtx.Success = False Then Return replyCtx.ToServerReplyContext

            For Each model In replyCtx.ModelList
                ' IDs already present from earlier lookups are skipped only when ClearList is
                ' False.
                If ClearList = False AndAlso (Me.VmList.Any(Function(t) t.ID = model.ID)) Then Continue For

                'Add to ViewModel List..
                Dim tmpVm = New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = model}, False)
                Await tmpVm.InitialiseDataloadAsync()
            Next

        End Using

        ' The reply for the teacher lookup is likewise built fresh.
        Return New ServerReplyContext
    End Function

End Class
