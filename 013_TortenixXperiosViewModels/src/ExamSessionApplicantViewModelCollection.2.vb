Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Lookup by Other ID Functions"

    ''' <summary>
    '''     Look up applicants using the other field ID.
    ''' </summary>
    ''' <param name="PupilID">The Primary ID of the Pupil.</param>
    ''' <param name="ClearList">If true, will clear any existing items in the list.</param>
    Public Async Function GetLookupByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the lookup runs, so with ClearList true a failed lookup
        ' returns with the list already empty.
        If ClearList Then
            Me.VmList.Clear
        End If

        ' Using disposes the proxy on every exit, including the early return on a failed reply.
        Using Proxy = New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim Results = Await Proxy.ExamSessionApplicantLookupByPupilIDAsync(PupilID)
            ' The failure reply is passed back to the caller, and no applicant from a failed
            ' lookup is loaded.
            If NOT Results.Success Then Return Results.ToServerReplyContext

            For Each Model In Results.ModelList
                ' Earlier items can only be present when ClearList is false, so the ID check is
                ' skipped otherwise. Any scans the whole list for each model.
                If NOT ClearList AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
                Dim vm As ListItemBaseViewModel = New ExamSessionApplicantViewModel(Me, true, Nothing, new LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Model}, false)
                ' Each applicant's load is awaited before the next one is built, so within one
                ' call loads never overlap.
                Await vm.InitialiseDataloadAsync
            Next Model

        End Using

        ' On success the caller gets a new ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    '''     Look up applicants using the other field ID.
    ''' </summary>
    ''' <param name="Remission">The Primary ID of the Remission.</param>
    ''' <param name="ClearList">If true, will clear any existing items in the list.</param>
    Public Async Function GetLookupByRemissionAsync(ByVal Remission As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same steps and rules as GetLookupByPupilIDAsync: clear first, skip known IDs only when
        ' the list is kept, and load each applicant in turn.
        If ClearList Then
            Me.VmList.Clear
        End If

        Using Proxy = New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim Results = Await Proxy.ExamSessionApplicantLookupByRemissionAsync(Remission)
            If NOT Results.Success Then Return Results.ToServerReplyContext

            For Each Model In Results.ModelList
                If NOT ClearList AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
                Dim vm As ListItemBaseViewModel = New ExamSessionApplicantViewModel(Me, true, Nothing, new LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Model}, false)
                Await vm.InitialiseDataloadAsync
            Next Model

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    '''     Look up applicants using the other field ID.
    ''' </summary>
    ''' <param name="Subject">The Primary ID of the Subject.</param>
    ''' <param name="ClearList">If true, will clear any existing items in the list.</param>
    Public Async Function GetLookupBySubjectAsync(ByVal Subject As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same steps as GetLookupByPupilIDAsync, keyed by Subject.
        If ClearList Then
            Me.VmList.Clear
        End If

        Using Proxy = New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim Results = Await Proxy.ExamSessionApplicantLookupBySubjectAsync(Subject)
            If NOT Results.Success Then Return Results.ToServerReplyContext

            For Each Model In Results.ModelList
                If NOT ClearList AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
                Dim vm As ListItemBaseViewModel = New ExamSessionApplicantViewModel(Me, true, Nothing, new LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Model}, false)
                Await vm.InitialiseDataloadAsync
            Next Model

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    '''     Look up applicants using the other field ID.
    ''' </summary>
    ''' <param name="Subsidy">The Primary ID of the Subsidy.</param>
    ''' <param name="ClearList">If true, will clear any existing items in the list.</param>
    Public Async Function GetLookupBySubsidyAsync(ByVal Subsidy As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same steps as GetLookupByPupilIDAsync, keyed by Subsidy.
        If ClearList Then
            Me.VmList.Clear
        End If

        Using Proxy = New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim Results = Await Proxy.ExamSessionApplicantLookupBySubsidyAsync(Subsidy)
            If NOT Results.Success Then Return Results.ToServerReplyContext

            For Each Model In Results.ModelList
                If NOT ClearList AndAlso Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
                Dim vm As ListItemBaseViewModel = New ExamSessionApplicantViewModel(Me, true, Nothing, new LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = Model}, false)
                Await vm.InitialiseDataloadAsync
            Next Model

        End Using

        Return New ServerReplyContext

    End Function

#End Region

End Class
