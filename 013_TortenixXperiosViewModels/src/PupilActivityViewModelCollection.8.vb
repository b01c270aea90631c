' Loads pupil activity lists from the server by venue contact, by teacher, by hire status or by
' audition. Each method creates a data proxy and awaits one lookup call. When the reply succeeds,
' it wraps every returned lookup model in a lookup view model and attaches that to a new item view
' model, which is built with this collection as its first argument. It then refreshes the
' collection list using the current single record setting and returns the proxy reply, so the
' caller can check Success. The hire and audition loaders replace VmList with a new list first,
' while the tuition applicant loaders keep the existing one.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel


    ''' <summary>
    ''' Loads the waiting tuition applicants for one venue contact. The venue name is stored on the
    ''' collection before the server call, so it is set even when the lookup fails.
    ''' </summary>
    Public Async Function TuitionApplicantLookupWaitingByVenueContactIDAsync(
        ByVal VenueContactID As Guid,
        ByVal VenueName As String) As Task(Of ServerReplyContext)


        Me.ParentVenueName = VenueName
        Dim picdb As New TuitionApplicantProxy

        Dim lkList As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)

        lkList = Await picdb.TuitionApplicantLookupWaitingByVenueContactIDAsync(VenueContactID)

        ' On failure no view models are built, but the refresh and both flag updates below still
        ' run, and the unsuccessful reply is still returned.
        If lkList.Success Then
            For Each lki In lkList.ModelList
                Dim lkm As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = lki}
                Dim vm As New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                vm.LKViewModel = lkm

            Next

        End If
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentSingleRecord)
        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True
        Return lkList

    End Function

    ''' <summary>
    ''' Follows the same flow as the venue lookup but filters by teacher, and it leaves
    ''' ParentVenueName unchanged.
    ''' </summary>
    Public Async Function TuitionApplicantLookupWaitingByTeacherIDAsync(
                    ByVal TeacherID As Guid) As Task(Of ServerReplyContext)


        Dim picdb As New TuitionApplicantProxy

        Dim lkList As ServerLKModelListReplyContext(Of LKTuitionApplicantModel)
        lkList = Await picdb.TuitionApplicantLookupWaitingByTeacherIDAsync(TeacherID)

        If lkList.Success Then
            For Each lki In lkList.ModelList
                Dim lkm As New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = lki}
                Dim vm As New TuitionApplicantViewModel(Me, True, Nothing, Nothing, False)
                vm.LKViewModel = lkm

            Next

        End If
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentSingleRecord)
        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True
        Return lkList

    End Function

    Public Async Function HireLookupByStatusAsync(
                    ByVal Status As String) As Task(Of ServerReplyContext)


        Dim picdb As New HireProxy
        ' The list is replaced before the await, so earlier items are dropped even when the lookup
        ' that follows fails.
        Me.VmList = New NotifyingList(Of IPupilActivityViewModel)
        Dim lkList As ServerLKModelListReplyContext(Of LKHireModel)
        ' The single-letter codes pick dedicated lookups. For example, "E" calls
        ' HireLookupTerminatedAsync and "W" calls HireLookupWaitingAsync. Any other value is
        ' passed unchanged to the generic status lookup.
        If Status = "A" Then
            lkList = Await picdb.HireLookupActiveAsync()

            If lkList.Success Then
                For Each lki In lkList.ModelList
                    Dim lkm As New LKHireViewModel With {.LKHireModel = lki}
                    Dim vm As New HireViewModel(Me, True, Nothing, Nothing, False)
                    vm.LKViewModel = lkm

                Next

            End If

        ElseIf Status = "E" Then
            lkList = Await picdb.HireLookupTerminatedAsync()

            If lkList.Success Then
                For Each lki In lkList.ModelList
                    Dim lkm As New LKHireViewModel With {.LKHireModel = lki}
                    Dim vm As New HireViewModel(Me, True, Nothing, Nothing, False)
                    vm.LKViewModel = lkm

                Next

            End If

        ElseIf Status = "X" Then
            lkList = Await picdb.HireLookupAwaitingAcceptanceAsync()

            If lkList.Success Then
                For Each lki In lkList.ModelList
                    Dim lkm As New LKHireViewModel With {.LKHireModel = lki}
                    Dim vm As New HireViewModel(Me, True, Nothing, Nothing, False)
                    vm.LKViewModel = lkm

                Next

            End If

        ElseIf Status = "W" Then
            lkList = Await picdb.HireLookupWaitingAsync()

            If lkList.Success Then
                For Each lki In lkList.ModelList
                    Dim lkm As New LKHireViewModel With {.LKHireModel = lki}
                    Dim vm As New HireViewModel(Me, True, Nothing, Nothing, False)
                    vm.LKViewModel = lkm

                Next

            End If

        Else

            lkList = Await picdb.HireLookupByStatusAsync(Status)

            If lkList.Success Then
                For Each lki In lkList.ModelList
                    Dim lkm As New LKHireViewModel With {.LKHireModel = lki}
                    Dim vm As New HireViewModel(Me, True, Nothing, Nothing, False)
                    vm.LKViewModel = lkm

                Next

            End If

        End If
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentSingleRecord)
        Me.ShowLoadingProgress = False
        Me.ShowActivityGrid = True


        Return lkList

    End Function

    ''' <summary>
    ''' Loads the applicants for one audition. Unlike the other loaders, it leaves
    ''' ShowLoadingProgress and ShowActivityGrid unchanged.
    ''' </summary>
    Public Async Function LoadAuditionApplicantsByAuditionAsync(
                    ByVal Audition As Guid,
                    ByVal LearningDurationLK As List(Of LKLearningDurationViewModel),
                    ByVal GenreLK As List(Of LKGenreViewModel),
                    ByVal SubjectLK As List(Of LKSubjectViewModel),
                    ByVal ExamBoardLK As List(Of LKExamBoardViewModel)) As Task(Of ServerReplyContext)


        ' The four lookup lists are stored before any view model is constructed, so they are
        ' already on the collection when the constructors run.
        Me.LearningDurationLK = LearningDurationLK
        Me.GenreLK = GenreLK
        Me.SubjectLK = SubjectLK
        Me.ExamBoardLK = ExamBoardLK
        Dim picdb As New AuditionApplicantProxy

        Dim lkList As ServerLKModelListReplyContext(Of LKAuditionApplicantModel)
        ' The filter is a text clause with the audition Guid quoted inside it, in the form
        ' tblAuditionApplicant.Audition ='<guid text>'.
        lkList = Await picdb.AuditionApplicantLookupAsync("tblAuditionApplicant.Audition ='" & Audition.ToString & "'")
        ' Here the list is replaced after the await, so the old items remain in VmList while the
        ' request is pending.
        Me.VmList = New NotifyingList(Of IPupilActivityViewModel)
        If lkList.Success Then
            For Each lki In lkList.ModelList
                Dim lkm As New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = lki}
                ' The lookup view model is passed straight to the constructor, rather than being
                ' assigned to LKViewModel afterwards as the other loaders do.
                Dim vm As New AuditionApplicantViewModel(Me, True, Nothing, lkm, False)

            Next

        End If
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentSingleRecord)


        Return lkList

    End Function


End Class
