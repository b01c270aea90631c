Imports System.Reflection.Metadata
Imports Tortenix.Xperios.Client.Utils
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel

    ''' <summary>
    ''' Each lookup year/term that matches both the SLA's academic and financial year is
    ''' processed. If none match, nothing is loaded or tagged. If several match, each hire plan
    ''' is loaded once per matching term, and OverRideAYTermID is left holding the last one.
    ''' </summary>
    Public Async Function LoadRelatedHireDataAsync() As Task

        'Get the activity and then the ActivityPlan
        For Each lkAYT As LKAcademicYearTermViewModel In Me.RootViewModel.LKAcademicYearTermViewModelCollection.VmList
            'set the current year/term for the activityplan lookup
            If lkAYT.AcademicYear = Me.AcademicYear AndAlso lkAYT.FinancialYear = Me.FinancialYear Then
                For Each PAVM As ActivityPlanViewModel In Me.SchoolViewModel.ActivityPlanViewModelCollection.VmFilteredList.Where(Function(ap) ap.ActivityPlanType = ActivityPlanModel.ActivityPlanTypeEnum.Hire)
                    If PAVM.AcademicYear = Me.AcademicYear AndAlso
                       PAVM.FinancialYear = Me.FinancialYear AndAlso
                       PAVM.ActivityPlanDetailViewModel IsNot Nothing Then
                        PAVM.OverRideAYTermID = lkAYT.ID
                        'Load the hire info
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing Then
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.SLA = Me.SLA
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.AcademicYear = Me.AcademicYear
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.FinancialYear = Me.FinancialYear
                        End If
                        Dim rsc = Await PAVM.ActivityPlanDetailViewModel.LoadRelatedHireDataAsync
                        ' A failed load ends the whole method unless the plan is
                        ' NotApplicable_Inactive. Plans already processed keep the SLA values
                        ' they were given, so a failure can leave the set partly tagged.
                        If Not rsc.Success AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanModel.Status <> ActivityPlanModel.ActivityPlanStatus.NotApplicable_Inactive Then
                            Exit Function
                        End If
                        'set the sla for the Bookings directly so that the unallocated can be processed
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection IsNot Nothing Then
                            For Each bkVM As BookingViewModel In PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                        'set the Unestablished Bookings SLA
                        If PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection IsNot Nothing Then
                            For Each rrIPAVM As IPupilActivityViewModel In PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection.VmIpupilActivityList
                                ' DirectCast throws InvalidCastException if any unallocated
                                ' item is not a BookingViewModel.
                                Dim bkVM = DirectCast(rrIPAVM, BookingViewModel)
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                    End If
                Next
            End If
        Next

    End Function

    ''' <summary>
    ''' This works the same way as the hire load, but for purchase-agreement plans. Only plans
    ''' whose academic and financial years match the SLA are touched. A failed load on a plan
    ''' that is not NotApplicable_Inactive stops every later plan.
    ''' </summary>
    Public Async Function LoadRelatedPurchaseDataAsync() As Task
        'Get the activity and then the ActivityPlan
        For Each lkAYT As LKAcademicYearTermViewModel In Me.RootViewModel.LKAcademicYearTermViewModelCollection.VmList
            'set the current year/term for the activityplan lookup
            If lkAYT.AcademicYear = Me.AcademicYear AndAlso lkAYT.FinancialYear = Me.FinancialYear Then
                For Each PAVM As ActivityPlanViewModel In Me.SchoolViewModel.ActivityPlanViewModelCollection.VmFilteredList.Where(Function(ap) ap.ActivityPlanType = ActivityPlanModel.ActivityPlanTypeEnum.PurchaseAgreement)
                    If PAVM.AcademicYear = Me.AcademicYear AndAlso
                       PAVM.FinancialYear = Me.FinancialYear AndAlso
                       PAVM.ActivityPlanDetailViewModel IsNot Nothing Then
                        PAVM.OverRideAYTermID = lkAYT.ID
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing Then
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.SLA = Me.SLA
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.AcademicYear = Me.AcademicYear
                            PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.FinancialYear = Me.FinancialYear
                        End If
                        Dim rsc = Await PAVM.ActivityPlanDetailViewModel.LoadRelatedPurchaseDataAsync
                        If Not rsc.Success AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanModel.Status <> ActivityPlanModel.ActivityPlanStatus.NotApplicable_Inactive Then
                            Exit Function
                        End If
                        'set the sla for the Bookings directly so that the unallocated can be processed
                        If PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel IsNot Nothing AndAlso PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection IsNot Nothing Then
                            For Each bkVM As BookingViewModel In PAVM.ActivityPlanDetailViewModel.ActivityPlanAgreementViewModel.BookingViewModelCollection
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                        'set the Unestablished Bookings SLA
                        If PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection IsNot Nothing Then
                            For Each rrIPAVM As IPupilActivityViewModel In PAVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection.VmIpupilActivityList
                                Dim bkVM = DirectCast(rrIPAVM, BookingViewModel)
                                bkVM.SLA = Me.SLA
                                bkVM.SetupTypeCode = Me.SLATypeCode
                            Next
                        End If
                    End If
                Next
            End If
        Next

    End Function

    ''' <summary>
    ''' The loop order is the reverse of the hire and purchase loads: plans are on the outside
    ''' and terms on the inside. Each matching term is passed to the plan's own tuition load.
    ''' Unallocated bookings are tagged once per plan, after all its matching terms have loaded.
    ''' </summary>
    Public Async Function LoadRelatedTuitionDataAsync() As Task
        'Get the students and then the ActivityPlan Delivery
        For Each APVM As ActivityPlanViewModel In Me.SchoolViewModel.ActivityPlanViewModelCollection.VmFilteredList.Where(Function(ap) ap.ActivityPlanType = ActivityPlanModel.ActivityPlanTypeEnum.Tuition)
            If APVM.ActivityPlanDetailViewModel IsNot Nothing Then
                'Add the LK and load unestablished bookings
                For Each lkAYTVM As LKAcademicYearTermViewModel In Me.RootViewModel.LKAcademicYearTermViewModelCollection.VmList
                    If lkAYTVM.AcademicYear = Me.AcademicYear AndAlso lkAYTVM.FinancialYear = Me.FinancialYear Then
                        Dim rs = Await APVM.ActivityPlanDetailViewModel.LoadRelatedTuitionDataAsync(lkAYTVM)   'Load all related data.
                        ' A failed load on a plan that is not NotApplicable_Inactive ends the
                        ' method, so later plans are neither loaded nor tagged.
                        If Not rs.Success AndAlso APVM.ActivityPlanDetailViewModel.ActivityPlanModel.Status <> ActivityPlanModel.ActivityPlanStatus.NotApplicable_Inactive Then
                            Exit Function
                        End If
                    End If
                Next

            End If
            'set the Unestablished Bookings SLA
            If APVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection IsNot Nothing Then
                For Each rrIPAVM As IPupilActivityViewModel In APVM.ActivityPlanDetailViewModel.UnallocatedBookingViewModelCollection.VmIpupilActivityList
                    Dim bkVM = DirectCast(rrIPAVM, BookingViewModel)
                    bkVM.SLA = Me.SLA
                    bkVM.SetupTypeCode = Me.SLATypeCode
                Next
            End If
        Next

    End Function

End Class
