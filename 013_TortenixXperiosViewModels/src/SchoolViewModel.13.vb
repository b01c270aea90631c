' Routes commands for a school record and loads its prospectus lookups. Prospectus commands go to
' the prospectus item collection, and subsidy add and remove are handled here. Any other command
' goes first to the SLA collection when the SLA tab is selected, then to the activity plan
' collection. Removing a subsidy asks a tuition applicant proxy whether applicants reference it,
' to choose between archiving and deleting.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models.PaymentMethodModel
Imports Tortenix.Xperios.Models.SchoolModel
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region "Processcommand"


    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "OverrideTranslation", "RefreshTranslation", "RemoveProspectus",
                    "AddProspectus", "RestoreProspectus"
                Return Await ProspectusItemViewModelCollection.ProcessCommandAsync(Param)

            Case NameOf(AddSubsidy)
                Dim vm = Me.AddSubsidy()
                ' The new subsidy gets a language-table description, with "New Subsidy" as the
                ' fallback text.
                vm.SubsidyDsc = XperiosLanguage.GetLanguageString("NewSubsidy", "New Subsidy")
                SubsidyViewModelCollection.RefreshCollectionList(vm)
                Return New CommandReplyContext(True)

            Case "RemoveSubsidy"
                'only delete subsidies if no tuition applicants are present against them, otherwise archive
                Using tProxy As New TuitionApplicantProxy
                    Dim mlst = Await tProxy.GetTuitionApplicantModelListBySubsidyAsync(SubsidyViewModelCollection.CurrentListViewModel.Subsidy)

                    If Not mlst.Success Then
                        ' On a failed lookup the error is shown and the subsidy is left unchanged,
                        ' yet the command still reports as processed.
                        DisplayErrorMessage("ValidateAsync Subsidy", mlst.ErrorContext, True, Nothing)
                    Else
                        ' The Integer count converts to Boolean, so one or more applicants
                        ' archives the subsidy and zero deletes it.
                        If mlst.ModelList.Count Then
                            SubsidyViewModelCollection.CurrentListViewModel.Archive = True
                        Else
                            SubsidyViewModelCollection.DeleteCurrent()
                        End If

                        ' Both the archive and delete branches mark the record modified so the
                        ' change is saved.
                        Modified = True

                        ' Selection resets to the first record because the current one was just
                        ' deleted or archived.
                        SubsidyViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
                    End If

                End Using

                Return New CommandReplyContext(True)

            Case Else
                If SelectedTabIndex = TabIndexEnum.TabSLA Then
                    ' The SLA collection gets the first chance; an unprocessed reply falls through
                    ' to the activity plan collection below.
                    Dim rtnContext = Await ActivityPlanViewModelCollection.SLAViewModelCollection.ProcessCommandAsync(Param)

                    If rtnContext.CommandProcessed = True Then
                        Return New CommandReplyContext(True)
                    End If

                End If

                ' Simply pass the request on to the ActivityViewModel
                Return Await ActivityPlanViewModelCollection.ProcessCommandAsync(Param)

        End Select
    End Function

#End Region

#Region "Misc Data Loading"

    ''' <summary>
    ''' Loads the data for section 
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Function LoadProspectusItemLookupAsync() As Task(Of ServerReplyContext)

        ' Each call replaces any earlier collection, so previously loaded prospectus items are
        ' discarded.
        ProspectusItemViewModelCollection = New ProspectusItemViewModelCollection(RootViewModel, Me, False)
        Await ProspectusItemViewModelCollection.InitialiseDataloadAsync()

        Dim rplyCnxt = Await ProspectusItemViewModelCollection.LoadLookupItemsByVenueAsync(
            SchoolID, XperiosEnums.ContactCategoryEnum.Tuition)

        ' Further lookups load and ProspectusLoaded is set only when the venue load succeeds.
        If rplyCnxt.Success = True Then
            ' 08122021 - Fix Tuition Departments not loading
            ProspectusLoaded = True
            ' 08122021 - End Fix

            Await ProspectusItemViewModelCollection.LoadLookupsAsync
        End If

        ' The caller gets the venue-load result; the LoadLookupsAsync outcome is not included.
        Return rplyCnxt.ToServerReplyContext

    End Function


#End Region


    Public Enum TabIndexEnum
        tabDetail
        tabSchedule
        tabDiary
        tabActivity
        tabProspectus
        tabSubsidy
        TabSLA
        TabNonWorkingTime
        ' The tab change handler's names.
        ActivitiesTab = tabActivity
        DiaryTab = tabDiary
        ProspectusTab = tabProspectus
        ''' <summary>
        ''' Aliases share values, so SlasTab equals tabSchedule (1) while SLATab equals TabSLA (6).
        ''' </summary>
        SlasTab = tabSchedule
        SLATab = TabSLA
        NonWorkingTimeTab = TabNonWorkingTime
    End Enum

    Public Enum VMSchoolListLookupEnum
        AcademicYear
        Activity
        ServiceType
        Subject
        LedgerCode
        ActivityCancelReason
        Group
        ActivitySection
        ActivityLevel
        User
        VenueRoom
        LearningDuration
        Genre
        ExamBoard
        LeaveReason
    End Enum

End Class
