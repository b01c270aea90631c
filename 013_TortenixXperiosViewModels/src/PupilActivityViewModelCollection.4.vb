' Saves a pupil's activity list in a fixed order, stopping at the first reply that is not
' successful. Debtors flagged on activities are updated first. Activities are then grouped by
' category into temporary typed collections, and each group is saved item by item through the
' shared helper. Hires go last among the activities, followed by the resource assignments. Only
' when every step succeeds does the list switch to summary mode. Nothing already saved is undone
' when a later step fails.
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)

    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel



    ''' <summary>
    ''' Saves are driven by ObjectStateAction, which decides per item whether it needs saving. It
    ''' returns the first failed reply, or else the reply of the last step that ran.
    ''' </summary>
    Public Overridable Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.SaveChanges) As Task(Of ServerReplyContext)

        ' One reply variable is reused by every step. If the last step saves nothing, the result
        ' is this newly created context or the previous step's reply.
        Dim ServerReply As New ServerReplyContext

        ' The loop returns early on a failed reply. The activity that failed and all later ones
        ' keep MakeDebtor set, so calling this again retries them.
        For Each Vm In Me.VmList
            If Vm.MakeDebtor Then
                Dim Debtor As New DebtorModel
                Debtor.Debtor = Vm.Debtor

                Debtor.ObjectState = 2
                ' A separate proxy is created and disposed for each debtor, so none is shared
                ' across awaits.
                Using DebtorProxy As New DebtorProxy

                    ServerReply = Await DebtorProxy.UpdateDebtorModelAsync(Debtor)
                    If Not ServerReply.Success Then Return ServerReply

                    ' The flag is cleared only after a successful update, so a debtor is never
                    ' sent twice for the same request.
                    Vm.MakeDebtor = False
                End Using

            End If
        Next

        ' Audition
        Dim AuditionApplicantViewModelCollection = New Tortenix.Xperios.ViewModels.AuditionApplicantViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        ' The loop variable is declared outside the loop, so it keeps its last value after the
        ' loop ends.
        Dim ActivityVm As IPupilActivityViewModel
        For Each ActivityVm In Me.VmList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.audition)
            ' The category filter is what makes this narrowing conversion valid. An audition item
            ' of another runtime type would throw here.
            Dim AuditionApplicantVm As AuditionApplicantViewModel = ActivityVm
            ' Only activities that need saving for this action are passed on. An empty list is
            ' still sent to SaveActivityListAsync.
            If AuditionApplicantVm.PupilActivityModel IsNot Nothing AndAlso AuditionApplicantVm.PupilActivityModel.IsUpdateRequired(ObjectStateAction) Then
                AuditionApplicantViewModelCollection.VmList.Add(ActivityVm)
            End If
        Next
        ServerReply = Await SaveActivityListAsync(AuditionApplicantViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' EventDelegate
        Dim EventDelegateViewModelCollection = New Tortenix.Xperios.ViewModels.EventDelegateViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        Dim ActivityVm_EventDelegate As IPupilActivityViewModel
        ' This block and the three after it follow the audition pattern: filter by category,
        ' convert, and keep only items whose ItemModel needs saving.
        For Each ActivityVm_EventDelegate In Me.VmList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.EventDelegate)
            Dim EventDelegateVm As EventDelegateViewModel = ActivityVm_EventDelegate
            If EventDelegateVm.ItemModel IsNot Nothing AndAlso EventDelegateVm.ItemModel.IsUpdateRequired(ObjectStateAction) Then
                EventDelegateViewModelCollection.VmList.Add(ActivityVm_EventDelegate)
            End If
        Next
        ServerReply = Await SaveActivityListAsync(EventDelegateViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' ExamSessionApplicant
        Dim ExamSessionApplicantViewModelCollection = New Tortenix.Xperios.ViewModels.ExamSessionApplicantViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        Dim ActivityVm_ExamSessionApplicant As IPupilActivityViewModel
        For Each ActivityVm_ExamSessionApplicant In Me.VmList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.examSessionApplicant)
            Dim ExamSessionApplicantVm As ExamSessionApplicantViewModel = ActivityVm_ExamSessionApplicant
            If ExamSessionApplicantVm.ItemModel IsNot Nothing AndAlso ExamSessionApplicantVm.ItemModel.IsUpdateRequired(ObjectStateAction) Then
                ExamSessionApplicantViewModelCollection.VmList.Add(ActivityVm_ExamSessionApplicant)
            End If
        Next
        ServerReply = Await SaveActivityListAsync(ExamSessionApplicantViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' StudyMember
        Dim StudyMemberViewModelCollection = New Tortenix.Xperios.ViewModels.StudyMemberViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        Dim ActivityVm_StudyMember As IPupilActivityViewModel
        For Each ActivityVm_StudyMember In Me.VmList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StudyMember)
            Dim StudyMemberVm As StudyMemberViewModel = ActivityVm_StudyMember
            If StudyMemberVm.ItemModel IsNot Nothing AndAlso StudyMemberVm.ItemModel.IsUpdateRequired(ObjectStateAction) Then
                StudyMemberViewModelCollection.VmList.Add(ActivityVm_StudyMember)
            End If
        Next
        ServerReply = Await SaveActivityListAsync(StudyMemberViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' GroupMember
        Dim GroupMemberViewModelCollection = New Tortenix.Xperios.ViewModels.GroupMemberViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        Dim ActivityVm_GroupMember As IPupilActivityViewModel
        For Each ActivityVm_GroupMember In Me.VmList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupMember)
            Dim GroupMemberVm As GroupMemberViewModel = ActivityVm_GroupMember
            If GroupMemberVm.ItemModel IsNot Nothing AndAlso GroupMemberVm.ItemModel.IsUpdateRequired(ObjectStateAction) Then
                GroupMemberViewModelCollection.VmList.Add(ActivityVm_GroupMember)
            End If
        Next
        ServerReply = Await SaveActivityListAsync(GroupMemberViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' Tuition Applicant and Hire
        Dim TuitionApplicantViewModelCollection = New Tortenix.Xperios.ViewModels.TuitionApplicantViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        Dim HireViewModelCollection = New Tortenix.Xperios.ViewModels.HireViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
        Dim ActivityVm_Tuition As TuitionApplicantViewModel
        ' The loop variable is typed as TuitionApplicantViewModel. Each item that passes
        ' IsTuitionApplicantType is converted on assignment.
        For Each ActivityVm_Tuition In Me.VmList.Where(Function(x) x.IsTuitionApplicantType)
            Dim TuitionApplicantVm As TuitionApplicantViewModel = ActivityVm_Tuition
            If TuitionApplicantVm.ItemModel IsNot Nothing AndAlso TuitionApplicantVm.ItemModel.IsUpdateRequired(ObjectStateAction) Then
                TuitionApplicantViewModelCollection.VmList.Add(ActivityVm_Tuition)
            End If

            ' A tuition applicant's hire is collected even when the applicant itself needs no
            ' save. It waits in HireViewModelCollection until after the tuition applicants are
            ' saved.
            If TuitionApplicantVm.HireViewModel IsNot Nothing AndAlso TuitionApplicantVm.HireViewModel.ItemModel IsNot Nothing Then
                Dim HireVm As HireViewModel = TuitionApplicantVm.HireViewModel
                ' A hire is also kept when any resource assignment points at its HireID. For
                ' example, an unchanged hire with HireID 7 is still saved if an assignment has
                ' HireId 7.
                If HireVm.ItemModel.IsUpdateRequired(ObjectStateAction) OrElse
                        (ResourceAssignmentViewModelCollection IsNot Nothing AndAlso ResourceAssignmentViewModelCollection.VmList.Any(Function(v) v.HireId = HireVm.ItemModel.HireID)) Then
                    HireViewModelCollection.VmList.Add(HireVm)
                End If
            End If
        Next
        ' The tuition applicants are saved here; the hires gathered in the same loop are held back
        ' for the hire save below.
        ServerReply = Await SaveActivityListAsync(TuitionApplicantViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' ResourceAssignmentModel
        For Each FlowViewModel As HireViewModel In Me.VmList.Where(Function(x) x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.giftSupported OrElse x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.review)

            ' The reference check skips an instance already gathered in the tuition pass, so the
            ' same hire view model is never saved twice.
            If Not HireViewModelCollection.VmList.Any(Function(x) x Is FlowViewModel) AndAlso FlowViewModel.ItemModel IsNot Nothing Then
                If FlowViewModel.ItemModel.IsUpdateRequired(ObjectStateAction) OrElse
                        (ResourceAssignmentViewModelCollection IsNot Nothing AndAlso ResourceAssignmentViewModelCollection.VmList.Any(Function(v) v.HireId = FlowViewModel.ItemModel.HireID)) Then
                    HireViewModelCollection.VmList.Add(FlowViewModel)
                End If
            End If
        Next
        ' Hires from both passes are saved together, after the tuition applicants and before any
        ' resource assignment.
        ServerReply = Await SaveActivityListAsync(HireViewModelCollection)
        If Not ServerReply.Success Then Return ServerReply

        ' Resource assignments are saved only when that collection exists, and only after every
        ' hire save has succeeded.
        If ResourceAssignmentViewModelCollection IsNot Nothing Then
            ' The same ObjectStateAction is passed here as for every other category.
            ServerReply = Await ResourceAssignmentViewModelCollection.UpdateListAsync(ObjectStateAction)
            If Not ServerReply.Success Then Return ServerReply
        End If


        ' Make PupilActivityViewMode to Summary if not Summary or WithdrawalRequest !
        If (Not Me.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary AndAlso Not Me.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest) Then
            ' The mode changes only when every save succeeded, because any failure returns earlier
            ' and leaves it untouched.
            Me.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Saves each activity of a category collection through its own view model and returns the
    ''' first failed reply. (The category collections inherit this class, so their UpdateListAsync
    ''' would come back here.)
    ''' </summary>
    Private Shared Async Function SaveActivityListAsync(ActivityCollection As PupilActivityViewModelCollection) As Task(Of ServerReplyContext)
        ' With an empty collection the loop does not run, and this new context is returned as is.
        Dim ServerReply As New ServerReplyContext
        ' Each item is converted to ListModifyItemBaseViewModel so that SaveDataAsync can be
        ' called on it. The typed collections built above hold only such view models.
        For Each Vm As ListModifyItemBaseViewModel In ActivityCollection.VmList
            ServerReply = Await Vm.SaveDataAsync()
            ' Items after the failed one are not saved, while those before it stay saved.
            If Not ServerReply.Success Then Return ServerReply
        Next
        ' When every item succeeds, this is the reply of the last item saved.
        Return ServerReply
    End Function

End Class
