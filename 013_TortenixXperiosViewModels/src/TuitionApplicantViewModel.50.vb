' Loads, on demand, the child data that a tuition applicant view model shows: its hire, the lookup
' lists the hire collection needs, the item itself, its remission evidence and its diary entries.
' Each loader first checks a guard (a collection that is Nothing, a missing ItemModel, or a loaded
' flag). When the guard does not pass, it returns an empty ServerReplyContext and does not call
' the server. Hire loading first tries to reuse a view model the parent collection already holds,
' and only otherwise fetches by HireID and then loads the lookups. LoadAsync,
' LoadRemissionEvidenceAsync and LoadPupilDiaryAsync report failures through DisplayErrorMessage
' and still return the reply.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client.WebAPI.Libraries.TaskFramework
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.Tasks

Public Partial Class TuitionApplicantViewModel

#Region "IPupilActivityViewModel"

#Region "Hire Properties"


    ''' <summary>
    ''' Acts only when there is a HireID and no hire collection yet, so the hire is built at most
    ''' once until HireViewModelCollection is reset; otherwise it returns an empty reply.
    ''' </summary>
    Public Async Function LoadHireViewModelAsync() As Task(Of ServerReplyContext)
        If Me.HireID.HasValue AndAlso (Me.HireViewModelCollection Is Nothing) Then
            ' The collection is created and initialised before either path, so both the reused and
            ' the fetched hire end up in the same collection.
            Me.HireViewModelCollection = New HireViewModelCollection(Me.RootViewModel, Me, False)
            Me.HireViewModelCollection.InitialiseViewModel()

            ' Find the hire in the ParentPupilActivityViewModelCollection
            Dim parentHireViewModel As HireViewModel = Nothing
            ' Reuses a hire view model already held by the parent collection when its ID is this
            ' HireID, which avoids a server round trip.
            parentHireViewModel = TryCast(Me.ParentCollection.VmList.Where(Function(itm) CType(itm.ActivityID, Guid?) = Me.HireID).FirstOrDefault, HireViewModel)
            If parentHireViewModel IsNot Nothing Then
                Me.HireViewModelCollection.VmList.Add(parentHireViewModel)
                ' The reused path makes the parent's hire the current item and skips
                ' InitialiseHireCollectionAsync, so no lookups are loaded and
                ' ParentPupilActivityViewModelCollection is not assigned on this path.
                Await Me.HireViewModelCollection.SetCurrentListItemAsync(parentHireViewModel)
                parentHireViewModel.HireIsExpanded = Me.TuitionIsExpanded
                Me.RaisePropertyChanged(NameOf(HireViewModel))
                Return New ServerReplyContext()
            End If

            ' Lookups are loaded only when the fetch succeeded and returned at least one item; a
            ' successful reply with an empty VmList is returned with no hire set up.
            Dim hrReplyContext = Await Me.HireViewModelCollection.GetLookupItemAsync(Me.HireID.Value)
            If hrReplyContext.Success Then
                If Me.HireViewModelCollection.VmList.Count > 0 Then
                    Await Me.InitialiseHireCollectionAsync()
                    ' We should only ever have one hire here, as this hire is for this member
                    DirectCast(Me.HireViewModelCollection.VmList(0), HireViewModel).HireIsExpanded = Me.TuitionIsExpanded
                End If
            End If
            ' The reply is returned as it is, even on failure, because this method shows no error
            ' and the caller must check Success.
            Return hrReplyContext

        Else
            Return New ServerReplyContext()
        End If
    End Function

    ''' <summary>
    ''' Shared sub containing the code to initialise the Hire Collection
    ''' </summary>
    Friend Async Function InitialiseHireCollectionAsync() As Task
        ' Any exception from the lookup loads is swallowed. A failure part way through keeps the
        ' lookups already loaded, leaves the parent link unassigned and raises no property change.
        Try
            Await Me.HireViewModelCollection.LoadLookupsAsync()

            ' Retrieve the Hire LookupTypes
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYear)
            ' Each lookup list is awaited in turn, so the loads run one at a time in this fixed
            ' order.
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYearTerm)
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ActivityRate)
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ServiceType)
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ResourceGroup)
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Remission)
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subsidy)
            Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Bursary)

            ' The parent link is set only after every lookup has loaded, and the change
            ' notification that follows makes bindings re-read the hire.
            Me.HireViewModelCollection.ParentPupilActivityViewModelCollection = Me.ParentCollection
            Me.RaisePropertyChanged(NameOf(HireViewModel))

        Catch ex As Exception
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Runs the same sequence as InitialiseHireCollectionAsync but without a catch, so exceptions
    ''' reach the caller. HireViewModelCollection must already exist, or the first call throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Async Function LoadItemLookupsAsync() As Task
        Await Me.HireViewModelCollection.LoadLookupsAsync()

        ' Retrieve the lookuptypes required by the activityPlans
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYear)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ActivityRate)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ServiceType)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ResourceGroup)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Remission)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subsidy)
        Await Me.HireViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Bursary)

        Me.HireViewModelCollection.ParentPupilActivityViewModelCollection = Me.ParentCollection


        Me.RaisePropertyChanged(NameOf(HireViewModel))

    End Function




    ''' <summary>
    ''' Loads only when ItemModel is Nothing. The parent's lookups are loaded only after the item
    ''' loads successfully, and a model that is already loaded gives an empty reply.
    ''' </summary>
    Shared Async Function LoadAsync(applicantViewModel As TuitionApplicantViewModel) As Task(Of ServerReplyContext)
        If applicantViewModel.ItemModel Is Nothing Then

            Dim isrReplyContext As ServerReplyContext = Await applicantViewModel.EnsureItemLoadedAsync

            If isrReplyContext.Success Then
                ' Load the lookup records for this list
                Await applicantViewModel.ParentCollection.LoadLookupsAsync()

                ' Raised after loading so bindings re-read the formatted additional information.
                applicantViewModel.RaisePropertyChanged(NameOf(AdditionalInformationXML_Formatted))

            Else
                ' The error is displayed here, but the failed reply is still returned so the
                ' caller can react to it.
                DisplayErrorMessage("LoadAsync Tuition Member", isrReplyContext.ErrorContext, True, Nothing)
            End If

            Return isrReplyContext
        End If
        Return New ServerReplyContext
    End Function


    Private Shared Async Function LoadRemissionEvidenceAsync(applicantViewModel As TuitionApplicantViewModel) As Task(Of ServerReplyContext)
        Dim remissionEvidenceReplyContext As New ServerReplyContext
        ' The collection is assigned before the fetch. After a failed fetch it therefore stays in
        ' place, and later calls return an empty reply without retrying.
        If applicantViewModel.RemissionEvidenceViewModelCollection Is Nothing Then
            applicantViewModel.RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection(applicantViewModel.RootViewModel, applicantViewModel, False) With {.ComplexViewModel = False}
            applicantViewModel.RemissionEvidenceViewModelCollection.InitialiseViewModel()

            ' Read the evidence qualifications
            remissionEvidenceReplyContext = Await applicantViewModel.RemissionEvidenceViewModelCollection.GetItemsByTuitionApplicantAsync(applicantViewModel.TuitionApplicant, False)
            If remissionEvidenceReplyContext.Success Then
                applicantViewModel.RaisePropertyChanged(NameOf(RemissionEvidenceViewModelCollection))
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadRemissionEvidence", "LoadAsync Remission Evidence"), remissionEvidenceReplyContext.ErrorContext, True, Nothing)
            End If
        End If

        Return remissionEvidenceReplyContext
    End Function

    Public Async Function LoadPupilDiaryAsync() As Task(Of ServerReplyContext)

        ' Runs only when the diary has not been loaded and the parent holds a diary collection,
        ' which all applicants in that parent share.
        If Not Me.IsPupilDiaryLoaded AndAlso Me.ParentCollection.DiaryViewModelCollection IsNot Nothing Then

            ' Then all entries for this tutition applicant
            Dim diaryReplyContext = Await Me.ParentCollection.DiaryViewModelCollection.GetDiaryByPupilActivityIDLookupAsync(Me.TuitionApplicant, Nothing)

            If diaryReplyContext.Success Then
                ' The flag is set only on success, so a failed read can be retried on the next
                ' call.
                Me.IsPupilDiaryLoaded = True
                RaisePropertyChanged(NameOf(PupilDiaryViewModels))
            Else
                DisplayErrorMessage("Read Diary", diaryReplyContext.ErrorContext, True, Nothing)
            End If
            Return diaryReplyContext
        End If

        Return New ServerReplyContext()
    End Function



#End Region

End Class
