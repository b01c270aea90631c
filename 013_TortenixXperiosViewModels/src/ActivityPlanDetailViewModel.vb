''' <summary>
''' An activity plan's bookings as an SLA gathers them (SLAViewModel's LoadRelatedHire/Purchase/
''' TuitionDataAsync): the plan's model and its agreement, whose bookings the loaders below fetch for
''' the agreement's year. UnallocatedBookingViewModelCollection holds the plan's bookings that are
''' pupil activities not yet allocated; no booking of this program is one, so nothing fills it.
''' </summary>
Public Class ActivityPlanDetailViewModel

    Private ReadOnly m_ActivityPlanViewModel As ActivityPlanViewModel

    Public Sub New(ActivityPlanViewModel As ActivityPlanViewModel)
        m_ActivityPlanViewModel = ActivityPlanViewModel
        ActivityPlanAgreementViewModel = New ActivityPlanAgreementViewModel(ActivityPlanViewModel)
    End Sub

    Public ReadOnly Property ActivityPlanModel As ActivityPlanModel
        Get
            Return m_ActivityPlanViewModel.ItemModel
        End Get
    End Property

    Public ReadOnly Property ActivityPlanAgreementViewModel As ActivityPlanAgreementViewModel

    Public Property UnallocatedBookingViewModelCollection As PupilActivityViewModelCollection

    ''' <summary>
    ''' The plan (its record, whose Status the SLA reads on a failure) and the bookings made for its
    ''' activity in the agreement's year.
    ''' </summary>
    Public Async Function LoadRelatedHireDataAsync() As Task(Of ServerReplyContext)
        Dim Reply = Await m_ActivityPlanViewModel.EnsureItemLoadedAsync()
        If Not Reply.Success Then Return Reply
        Return Await ActivityPlanAgreementViewModel.LoadBookingsAsync()
    End Function

    Public Function LoadRelatedPurchaseDataAsync() As Task(Of ServerReplyContext)
        Return LoadRelatedHireDataAsync()
    End Function

    ''' <summary>
    ''' As the hire load, for the year of the term given.
    ''' </summary>
    Public Function LoadRelatedTuitionDataAsync(AcademicYearTerm As LKAcademicYearTermViewModel) As Task(Of ServerReplyContext)
        ActivityPlanAgreementViewModel.AcademicYear = AcademicYearTerm.AcademicYear
        ActivityPlanAgreementViewModel.FinancialYear = AcademicYearTerm.FinancialYear
        Return LoadRelatedHireDataAsync()
    End Function

End Class
