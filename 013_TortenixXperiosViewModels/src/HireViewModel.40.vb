' Extends the hire view model with an earliest tuition start date derived from StartDate and async
' loaders that await the parent collection. The tuition applicant link is taken from the parent's
' VmList once the lookup succeeds.
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

    Private m_TuitionApplicantViewModel As TuitionApplicantViewModel


    ''' <summary>
    ''' Returns the earliest start date that tuition should start on, -2 months
    ''' </summary>
    Public ReadOnly Property EarliestTuitionStartDate As Date?
        Get
            ' Without a start date there is no earliest date; otherwise AddMonths clamps the day,
            ' so day 31 two months back in a 30-day month becomes day 30.
            If StartDate Is Nothing Then Return Nothing
            Return StartDate.Value.AddMonths(-2)
        End Get
    End Property

    Public Async Function LoadTeacher() As Task
        Dim result As Core.ServerReplyContext = Await Me.LoadLookupTeacherAsync()
    End Function

    Public Async Function LoadAssignments() As Task
        Dim result As Core.ServerReplyContext = Await Me.ParentCollection.LoadAssignmentsAsync(Me.HireID)
        ' The flag is set once the awaited load returns, and AssignedDate is then raised so
        ' bindings reread it.
        Me.ResourceAssignmentsLoaded = True

        Me.RaisePropertyChanged("AssignedDate")

    End Function

    Public Async Function LoadTuitionApplicantAsync() As Task
        Dim result = Await Me.ParentCollection.TuitionApplicantLookupByHireIDAsync(Me.HireID)
        ' On failure the error is shown and the cached applicant is left unchanged, with no
        ' property notifications.
        If (Not result.Success) Then
            BaseViewModel.DisplayErrorMessage("Load Tuition Applicant", result.ErrorContext, True, Nothing)
            Return
        End If

        ' Takes the first TuitionApplicantViewModel in VmList with this HireID, or Nothing if none
        ' matches.
        Me.m_TuitionApplicantViewModel = CType(Me.ParentCollection.VmList.Where(Function(x) TypeOf x Is TuitionApplicantViewModel AndAlso CType(x, TuitionApplicantViewModel).HireID = Me.HireID).FirstOrDefault, TuitionApplicantViewModel)

        ' Both notifications follow the assignment so bindings read the new applicant.
        Me.RaisePropertyChanged("ShowTuitionApplicant")
        Me.RaisePropertyChanged("TuitionApplicantViewModel")

    End Function

    ''' <summary>
    ''' Depicts if we should collect current resource information
    ''' </summary>
    Public Property GetCurrentResourceInformation As Boolean = False

    Public Async Function EnsureBooker() As Task

        Await Me.EnsureBooker_BookerLKLoadedAsync()

    End Function
End Class
