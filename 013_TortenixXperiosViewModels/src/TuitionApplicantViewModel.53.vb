' Supplies filters for the applicant's diary entries and lazy loaders for the lookup records
' behind the ActivityPlan, Booker, VenueContactID and Debtor keys. Each term filter keeps entries
' in the current activity plan year, in one academic term, owned by this applicant and not
' deleted. Each loader fetches only when its cached lookup is missing or holds a different ID from
' the current key. On success it stores the result, raises change notices for the lookup and its
' display name, and then calls LookupPopulated. On failure it reports the error and keeps the old
' cached value.
Option Strict On
Option Infer Off
Option Explicit On

Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Keeps only entries for the first term of the current plan year. An entry with no ItemModel
    ''' counts as live. An entry whose ItemModel reports IsDeleted is dropped.
    ''' </summary>
    Private Function filterFirstTerm(x As Xperios.ViewModels.DiaryViewModel) As Boolean
        Return CBool(x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear And x.AcademicYearTerm = Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.ID And (x.Owner = Me.TuitionApplicant) And (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()))
    End Function

    ''' <summary>
    ''' Works like filterFirstTerm but compares against the second term's ID. The third to sixth
    ''' term filters below follow the same pattern, each one using its own term view model.
    ''' </summary>
    Private Function filterSecondTerm(x As Xperios.ViewModels.DiaryViewModel) As Boolean
        Return CBool(x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear And x.AcademicYearTerm = Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.ID And (x.Owner = Me.TuitionApplicant) And (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()))
    End Function

    Private Function filterThirdTerm(x As Xperios.ViewModels.DiaryViewModel) As Boolean
        Return CBool(x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear And x.AcademicYearTerm = Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.ID And (x.Owner = Me.TuitionApplicant) And (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()))
    End Function

    Private Function filterFourthTerm(x As Xperios.ViewModels.DiaryViewModel) As Boolean
        Return CBool(x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear And x.AcademicYearTerm = Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.ID And (x.Owner = Me.TuitionApplicant) And (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()))
    End Function

    Private Function filterFifthTerm(x As Xperios.ViewModels.DiaryViewModel) As Boolean
        Return CBool(x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear And x.AcademicYearTerm = Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.ID And (x.Owner = Me.TuitionApplicant) And (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()))
    End Function

    Private Function filterSixthTerm(x As Xperios.ViewModels.DiaryViewModel) As Boolean
        Return CBool(x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear And x.AcademicYearTerm = Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.ID And (x.Owner = Me.TuitionApplicant) And (x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()))
    End Function

    Private Function isTuitionApplicantLessons(x As Xperios.ViewModels.IPupilActivityViewModel) As Boolean
        ' Matches pupil activities whose ActivityID equals HireID.
        Return CBool(x.ActivityID = HireID)
    End Function

    Private Function IsTuitionApplicant(x As Xperios.Models.LKDiaryModel) As Boolean
        ' Keeps only lookup diaries owned by the current applicant, using the same owner test as
        ' the term filters.
        Return x.Owner = Me.TuitionApplicant
    End Function

    Private Function FilterDiariesFinishDate(x As Xperios.Models.LKDiaryModel) As Boolean
        ' The bound is inclusive, so an entry starting exactly at FinishDate passes. Only
        ' StartDateTime is checked, so an entry that runs past FinishDate is still kept.
        Return CBool(x.StartDateTime <= FinishDate)
    End Function

    Private Function FilterDiariesStartDate(x As Xperios.Models.LKDiaryModel) As Boolean
        ' Used together with FilterDiariesFinishDate, this keeps entries whose start lies in the
        ' closed range from StartDate to FinishDate.
        Return CBool(x.StartDateTime >= StartDate)
    End Function

    Private Async Function loadActivityPlan_ActivityPlanLK() As Task

        ' The fetch is skipped when the cache already matches the key. For example, a cached ID of
        ' 5 with ActivityPlan now 7 triggers a fetch, while 7 and 7 does not.
        If (m_ActivityPlan_ActivityPlanLK Is Nothing OrElse m_ActivityPlan_ActivityPlanLK.ID <> ActivityPlan) Then
            Dim proxy As Xperios.DataProxy.ActivityPlanProxy = New Xperios.DataProxy.ActivityPlanProxy(UseMaster, False)
            Dim reply As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Xperios.Models.LKActivityPlanModel) = Await proxy.ActivityPlanLookupItemAsync(ActivityPlan.Value)

            If (Not reply.Success) Then
                ' On failure the cached lookup is left untouched, so the next call retries the
                ' fetch.
                DisplayErrorMessage("Lookup ActivityPlan", reply.ErrorContext, Nothing)
            Else
                m_ActivityPlan_ActivityPlanLK = New LKActivityPlanViewModel With {.LKActivityPlanModel = reply.Model}
                ' The display name is notified along with the lookup so that bindings on either
                ' one refresh after the swap.
                RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                RaisePropertyChanged("ActivityPlan_DisplayName")
                ' Called only after the field is set and notifications are raised, so handlers see
                ' the new lookup.
                LookupPopulated("ActivityPlan_ActivityPlanLK")
            End If
        End If

    End Function

    Private Async Function loadBooker_BookerLK() As Task

        ' Uses the same refetch rule as the activity plan loader, keyed on Booker.
        If (m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker) Then
            Dim proxy As Xperios.DataProxy.BookerProxy = New Xperios.DataProxy.BookerProxy(UseMaster, False)
            Dim reply As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Xperios.Models.LKBookerModel) = Await proxy.BookerLookupItemAsync(Booker.Value)

            If (Not reply.Success) Then
                DisplayErrorMessage("Lookup Booker", reply.ErrorContext, Nothing)
            Else
                m_Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = reply.Model}
                RaisePropertyChanged("Booker_BookerLK")
                RaisePropertyChanged("Booker_DisplayName")
                LookupPopulated("Booker_BookerLK")
            End If
        End If

    End Function

    Private Async Function loadVenueContactID_ContactLK() As Task

        If (m_VenueContactID_ContactLK Is Nothing OrElse m_VenueContactID_ContactLK.ID <> VenueContactID) Then
            ' Unlike the other loaders, this passes VenueContactID directly rather than its Value.
            Dim reply As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Xperios.Models.LKContactModel) = Await (New Xperios.DataProxy.ContactProxy(UseMaster, False)).ContactLookupItemAsync(VenueContactID)

            If (Not reply.Success) Then
                DisplayErrorMessage("Lookup Contact", reply.ErrorContext, Nothing)
            Else
                ' The cache is replaced only on success. A failed fetch leaves any earlier contact
                ' in place.
                m_VenueContactID_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
                RaisePropertyChanged("VenueContactID_ContactLK")
                RaisePropertyChanged("VenueContactID_DisplayName")
                LookupPopulated("VenueContactID_ContactLK")
            End If
        End If

    End Function

    Private Async Function loadDebtor_DebtorLK() As Task

        ' Uses the same refetch rule, keyed on Debtor, with the same failure and notification
        ' handling as the loaders above.
        If (m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor) Then
            Dim proxy As Xperios.DataProxy.DebtorProxy = New Xperios.DataProxy.DebtorProxy(UseMaster, False)
            Dim reply As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Xperios.Models.LKDebtorModel) = Await proxy.DebtorLookupItemAsync(Debtor.Value)

            If (Not reply.Success) Then
                DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
            Else
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
                RaisePropertyChanged("Debtor_DebtorLK")
                RaisePropertyChanged("Debtor_DisplayName")
                LookupPopulated("Debtor_DebtorLK")
            End If
        End If

    End Function

End Class
