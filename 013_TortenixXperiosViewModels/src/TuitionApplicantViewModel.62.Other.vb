' Lines of another version moved out of TuitionApplicantViewModel.62.vb (out of the build, see the vbproj)
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Partial Class TuitionApplicantViewModel

    Public Overrides Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        Await MyBase.EnsureDebtor_DebtorLKLoadedAsync()
    End Function

    Public Overrides Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Await MyBase.EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function


    Public Overrides Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        Await MyBase.EnsurePupilID_PupilLKLoadedAsync()
    End Function



    Public Sub RaisePropertyChanged_TransferedToTuitionApplicantViewModel()
        ' The returned Task is not awaited, so this returns before the lookup finishes and the
        ' notification is raised later.
        get_TransferedToTuitionApplicantViewModelAsync()
    End Sub

    Public Async Function get_TransferedToTuitionApplicantViewModelAsync() As Task
        Dim TuitionApplicantViewModelCollection As New TuitionApplicantViewModelCollection
        Dim TuitionApplicantRC = Await TuitionApplicantViewModelCollection.TuitionApplicantsLookupByTransferedFromAsync(TuitionApplicant)
        If TuitionApplicantRC.Success Then
            ' ReplyObject may be Nothing when no application was transferred to. The notification
            ' still fires, so bindings clear.
            m_TransferedToTuitionApplicantViewModel = TuitionApplicantRC.ReplyObject
            If m_TransferedToTuitionApplicantViewModel IsNot Nothing Then
                m_TransferedToTuitionApplicantViewModel.TuitionIsExpanded = False
            End If
            RaisePropertyChanged("TransferedToTuitionApplicantViewModel")
        End If
    End Function

    ''' <summary>
    ''' Async Sub: callers cannot await this, and any exception raised after the first Await does
    ''' not reach them. The code assumes TransferedFrom has a value.
    ''' </summary>
    Public Async Sub RaisePropertyChanged_TransferedFromTuitionApplicantViewModel()
        Dim TuitionApplicantViewModelCollection As New TuitionApplicantViewModelCollection
        Dim TuitionApplicantRC = Await TuitionApplicantViewModelCollection.TuitionApplicantLookupAsync(TransferedFrom.Value)
        If TuitionApplicantRC.Success Then
            m_TransferedFromTuitionApplicantViewModel = TuitionApplicantRC.ReplyObject
            ' The source application joins the parent's list and shares its collection, so its
            ' year and enrolments resolve there.
            ParentCollection.VmList.Add(m_TransferedFromTuitionApplicantViewModel)
            m_TransferedFromTuitionApplicantViewModel.ParentListCollection = ParentCollection
            ' Years are matched by reference on the lookup object, not by value.
            Dim ActivityPlanViewModel = ParentCollection.ActivityPlanViewModelCollection.VmList.Where(Function(x) x.AcademicYear_AcademicYearLK Is m_TransferedFromTuitionApplicantViewModel.AcademicYear_AcademicYearLK).FirstOrDefault
            If ActivityPlanViewModel IsNot Nothing Then
                ' The year's activity plans are loaded only once. Later calls reuse what
                ' ActivityPlanYearsLoaded records.
                If Not ActivityPlanViewModel.ActivityPlanYearsLoaded.Contains(m_TransferedFromTuitionApplicantViewModel.AcademicYear.Value) Then
                    Dim SelectRC = Await ActivityPlanViewModel.LoadCurrentYearActivityPlanYearLookupAsync(m_TransferedFromTuitionApplicantViewModel.AcademicYear_AcademicYearLK)
                    If Not SelectRC.Success Then
                        BaseViewModel.DisplayErrorMessage("Select Activity Plan", SelectRC.ErrorContext, Nothing)
                        ' Leaving here keeps the source view model in VmList, but no change
                        ' notification is raised for it.
                        Exit Sub
                    End If
                End If
                Dim ActivityPlanYearViewModel = ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) x.ActivityYear = m_TransferedFromTuitionApplicantViewModel.AcademicYear).FirstOrDefault
                If ActivityPlanYearViewModel IsNot Nothing Then
                    Dim PupilEnroleRC = Await ParentCollection.PupilActivityLookupByActivityPlanAsync(ActivityPlanYearViewModel)
                End If
            End If
            RaisePropertyChanged("TransferedFromTuitionApplicantViewModel")
        End If
    End Sub


    ''' <summary>
    ''' Shadows hides the base member, so a call through a base-typed reference runs the base
    ''' version.
    ''' </summary>
    Public Shadows Async Function LoadTuitionApplicantAsync() As Task
        Dim LoadRC = Await MyBase.LoadTuitionApplicantAsync()
    End Function


    Public Overrides Async Function LoadSchoolDetailsAsync() As Task
        Await MyBase.LoadSchoolDetailsAsync()
    End Function

End Class
