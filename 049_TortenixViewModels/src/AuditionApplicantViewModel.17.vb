' Loads the reference lists behind this view model's pick lists, at most once per instance. For
' each of twelve lookup kinds, it asks the matching server proxy for the list, wraps each returned
' model in its LK view model, stores the result in a property and raises change notifications so
' bound controls refresh. The lookups run strictly one after another, since each is awaited before
' the next proxy is created. A failed reply becomes an empty list rather than Nothing. The
' LookupsLoaded flag decides whether any work is done.
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Returns True on every path: after loading, when the flag was already set, and when some or
    ''' all replies failed. Callers therefore cannot use the result to tell whether data arrived;
    ''' they have to look at the lists themselves.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Only the first call does any work; later calls on the same instance fall straight
        ' through to the final Return True.
        If (Not Me.LookupsLoaded) Then
            ' The flag is set before the first await, not after loading finishes. A second call
            ' that arrives while the first is still awaiting returns True straight away, and the
            ' lists may not be filled yet. If a proxy call throws, the flag stays set and later
            ' calls will not try again.
            Me.LookupsLoaded = True

            Dim MyProxy As New AuditionProxy(), ModelLKListReplyContext As ServerLKModelListReplyContext(Of LKAuditionModel)
            ' With ConfigureAwait(False), the code after this await may run on a thread-pool
            ' thread. The property assignments and RaisePropertyChanged calls that follow are then
            ' not guaranteed to run on the thread that called the method. Every lookup below
            ' passes the same two arguments.
            ModelLKListReplyContext = Await MyProxy.AuditionLookupAsync("", False).ConfigureAwait(False)
            Dim ViewModelLKList As New List(Of LKAuditionViewModel)

            ' Only a successful reply is unwrapped. For example, if the reply succeeds with three
            ' models, AuditionLK ends up holding three view models in the server's order. If
            ' Success is False, it gets an empty list with Count 0.
            If (ModelLKListReplyContext.Success) Then
                For Each CurrentModel As LKAuditionModel In ModelLKListReplyContext.ModelList
                    Dim CurrentViewModel As New LKAuditionViewModel()
                    ' Each view model just holds the model reference it is given; no fields are
                    ' copied or changed here.
                    CurrentViewModel.LKAuditionModel = CurrentModel
                    ViewModelLKList.Add(CurrentViewModel)
                Next

                ' The list is assigned only after it is fully built, so anything reading
                ' AuditionLK never sees a half-filled list.
                Me.AuditionLK = ViewModelLKList
            Else
                Me.AuditionLK = New List(Of LKAuditionViewModel)
            End If

            ' Notifications are raised after the assignment and name the Available list and the
            ' display-name properties tied to this lookup. Raising a name twice, as with
            ' Audition_DisplayName, simply raises the same event twice.
            Me.RaisePropertyChanged("AvailableAuditionLK")
            Me.RaisePropertyChanged("Audition_DisplayName")
            Me.RaisePropertyChanged("Audition_DisplayName")
            Dim discountCodeProxy As New DiscountCodeProxy
            Dim discountCodeModelLKListReplyContext As ServerLKModelListReplyContext(Of LKDiscountCodeModel)
            ' Discount codes follow the same fetch, wrap, assign and notify sequence as auditions,
            ' using their own proxy and view model type.
            discountCodeModelLKListReplyContext = Await discountCodeProxy.DiscountCodeLookupAsync("", False).ConfigureAwait(False)
            Dim discountCodeViewModelLKList As New List(Of LKDiscountCodeViewModel)
            If discountCodeModelLKListReplyContext.Success Then
                For Each currentModel As LKDiscountCodeModel In discountCodeModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKDiscountCodeViewModel()
                    currentViewModel.LKDiscountCodeModel = currentModel
                    discountCodeViewModelLKList.Add(currentViewModel)
                Next
                ' On success DiscountCodeLK gets the wrapped list; on failure it gets an empty
                ' list, so it is never left as it was before this call.
                Me.DiscountCodeLK = discountCodeViewModelLKList
            Else
                Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
            End If
            RaisePropertyChanged("AvailableDiscountCodeLK")
            RaisePropertyChanged("DiscountCode_DisplayName")
            ' Two display names are refreshed for this lookup, DiscountCode and DiscountCodeID, so
            ' both bound fields pick up the new list.
            RaisePropertyChanged("DiscountCodeID_DisplayName")
            Dim bursaryProxy As New BursaryProxy
            Dim bursaryModelLKListReplyContext As ServerLKModelListReplyContext(Of LKBursaryModel)
            ' Bursaries are fetched after discount codes finish, which adds this round trip to the
            ' total wait.
            bursaryModelLKListReplyContext = Await bursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)
            Dim bursaryViewModelLKList As New List(Of LKBursaryViewModel)
            If bursaryModelLKListReplyContext.Success Then
                For Each currentModel As LKBursaryModel In bursaryModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKBursaryViewModel()
                    currentViewModel.LKBursaryModel = currentModel
                    bursaryViewModelLKList.Add(currentViewModel)
                Next

                Me.BursaryLK = bursaryViewModelLKList
            Else
                Me.BursaryLK = New List(Of LKBursaryViewModel)
            End If

            ' One bursary list feeds three notifications: Bursary, Bursary1 and Bursary2 display
            ' names all refresh from this single assignment.
            RaisePropertyChanged("AvailableBursaryLK")
            RaisePropertyChanged("Bursary_DisplayName")
            RaisePropertyChanged("Bursary1_DisplayName")
            RaisePropertyChanged("Bursary2_DisplayName")
            Dim VATCodeProxy As New VATCodeProxy
            Dim VATCodeModelLKListReplyContext As ServerLKModelListReplyContext(Of LKVATCodeModel)
            ' VAT codes are loaded the same way. A failed earlier lookup does not stop this one,
            ' because failures only switch the branch and do not end the method.
            VATCodeModelLKListReplyContext = Await VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)
            Dim VATCodeViewModelLKList As New List(Of LKVATCodeViewModel)
            If VATCodeModelLKListReplyContext.Success Then
                For Each currentModel As LKVATCodeModel In VATCodeModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKVATCodeViewModel()
                    currentViewModel.LKVATCodeModel = currentModel
                    VATCodeViewModelLKList.Add(currentViewModel)
                Next
                ' Assigned after the loop, which keeps the rule that a bound list is always
                ' complete or empty.
                Me.VATCodeLK = VATCodeViewModelLKList
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")
            RaisePropertyChanged("VATCode_DisplayName")
            Dim InterestSourceProxy As New InterestSourceProxy
            Dim InterestSourceModelLKListReplyContext As ServerLKModelListReplyContext(Of LKInterestSourceModel)
            ' Interest sources use the same pattern and the same lookup arguments as every other
            ' list here.
            InterestSourceModelLKListReplyContext = Await InterestSourceProxy.InterestSourceLookupAsync("", False).ConfigureAwait(False)
            Dim InterestSourceViewModelLKList As New List(Of LKInterestSourceViewModel)
            If InterestSourceModelLKListReplyContext.Success Then
                For Each currentModel As LKInterestSourceModel In InterestSourceModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKInterestSourceViewModel()
                    currentViewModel.LKInterestSourceModel = currentModel
                    InterestSourceViewModelLKList.Add(currentViewModel)
                Next

                ' An empty reply with Success True gives an empty list, which is the same result
                ' as a failure, so bound views cannot tell the two apart.
                Me.InterestSourceLK = InterestSourceViewModelLKList
            Else
                Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If

            RaisePropertyChanged("AvailableInterestSourceLK")
            RaisePropertyChanged("InterestSource_DisplayName")
            RaisePropertyChanged("InterestSource_DisplayName")
            Dim tortenixFormProxy As New TortenixFormProxy
            Dim tortenixFormModelLKListReplyContext As ServerLKModelListReplyContext(Of LKTortenixFormModel)
            ' Tortenix forms are fetched next. Their notifications also cover
            ' AdditionalInformationForm_DisplayName alongside TortenixForm_DisplayName.
            tortenixFormModelLKListReplyContext = Await tortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)
            Dim tortenixFormViewModelLKList As New List(Of LKTortenixFormViewModel)
            If tortenixFormModelLKListReplyContext.Success Then
                For Each currentModel As LKTortenixFormModel In tortenixFormModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKTortenixFormViewModel()
                    currentViewModel.LKTortenixFormModel = currentModel
                    tortenixFormViewModelLKList.Add(currentViewModel)
                Next
                Me.TortenixFormLK = tortenixFormViewModelLKList
            Else
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("TortenixForm_DisplayName")
            ' This second display name is refreshed from the same TortenixFormLK list.
            RaisePropertyChanged("AdditionalInformationForm_DisplayName")
            Dim leaveReasonProxy As New LeaveReasonProxy
            Dim leaveReasonModelLKListReplyContext As ServerLKModelListReplyContext(Of LKLeaveReasonModel)
            ' Leave reasons are loaded with the same steps; an exception from this proxy call
            ' would end the method here and leave every later list unset.
            leaveReasonModelLKListReplyContext = Await leaveReasonProxy.LeaveReasonLookupAsync("", False).ConfigureAwait(False)
            Dim leaveReasonViewModelLKList As New List(Of LKLeaveReasonViewModel)
            If leaveReasonModelLKListReplyContext.Success Then
                For Each currentModel As LKLeaveReasonModel In leaveReasonModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKLeaveReasonViewModel()
                    currentViewModel.LKLeaveReasonModel = currentModel
                    leaveReasonViewModelLKList.Add(currentViewModel)
                Next

                ' The old list is replaced as a whole rather than cleared and refilled.
                Me.LeaveReasonLK = leaveReasonViewModelLKList
            Else
                Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
            End If

            RaisePropertyChanged("AvailableLeaveReasonLK")
            RaisePropertyChanged("LeaveReason_DisplayName")
            RaisePropertyChanged("LeaveReason_DisplayName")
            Dim GenreProxy As New GenreProxy
            Dim GenreModelLKListReplyContext As ServerLKModelListReplyContext(Of LKGenreModel)
            ' Genres follow the same sequence; each proxy instance is used for one call only.
            GenreModelLKListReplyContext = Await GenreProxy.GenreLookupAsync("", False).ConfigureAwait(False)
            Dim GenreViewModelLKList As New List(Of LKGenreViewModel)
            If GenreModelLKListReplyContext.Success Then
                For Each currentModel As LKGenreModel In GenreModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKGenreViewModel()
                    currentViewModel.LKGenreModel = currentModel
                    GenreViewModelLKList.Add(currentViewModel)
                Next
                ' Successful replies are wrapped one for one, keeping the server's order.
                Me.GenreLK = GenreViewModelLKList
            Else
                Me.GenreLK = New List(Of LKGenreViewModel)
            End If
            RaisePropertyChanged("AvailableGenreLK")
            RaisePropertyChanged("Genre_DisplayName")
            RaisePropertyChanged("Genre_DisplayName")
            Dim SubjectProxy As New SubjectProxy
            Dim SubjectModelLKListReplyContext As ServerLKModelListReplyContext(Of LKSubjectModel)
            ' Subjects are fetched after genres complete, still one request at a time.
            SubjectModelLKListReplyContext = Await SubjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
            Dim SubjectViewModelLKList As New List(Of LKSubjectViewModel)
            If SubjectModelLKListReplyContext.Success Then
                For Each currentModel As LKSubjectModel In SubjectModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKSubjectViewModel()
                    currentViewModel.LKSubjectModel = currentModel
                    SubjectViewModelLKList.Add(currentViewModel)
                Next

                ' On success SubjectLK receives the new list; the failure branch below gives an
                ' empty one.
                Me.SubjectLK = SubjectViewModelLKList
            Else
                Me.SubjectLK = New List(Of LKSubjectViewModel)
            End If

            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")
            RaisePropertyChanged("Subject_DisplayName")
            Dim ExamBoardProxy As New ExamBoardProxy
            Dim ExamBoardModelLKListReplyContext As ServerLKModelListReplyContext(Of LKExamBoardModel)
            ' Exam boards are loaded in full with the shared arguments; nothing in the lookup
            ' depends on other fields of this view model.
            ExamBoardModelLKListReplyContext = Await ExamBoardProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)
            Dim ExamBoardViewModelLKList As New List(Of LKExamBoardViewModel)
            If ExamBoardModelLKListReplyContext.Success Then
                For Each currentModel As LKExamBoardModel In ExamBoardModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKExamBoardViewModel()
                    currentViewModel.LKExamBoardModel = currentModel
                    ExamBoardViewModelLKList.Add(currentViewModel)
                Next
                Me.ExamBoardLK = ExamBoardViewModelLKList
            Else
                Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If
            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")
            RaisePropertyChanged("ExamBoard_DisplayName")
            Dim ExamBoardGradeProxy As New ExamBoardGradeProxy
            Dim ExamBoardGradeModelLKListReplyContext As ServerLKModelListReplyContext(Of LKExamBoardGradeModel)
            ' Exam board grades are requested with the same empty string and False as every other
            ' lookup. No exam board value is passed, so this list is fetched independently of
            ' ExamBoardLK.
            ExamBoardGradeModelLKListReplyContext = Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync("", False).ConfigureAwait(False)
            Dim ExamBoardGradeViewModelLKList As New List(Of LKExamBoardGradeViewModel)
            If ExamBoardGradeModelLKListReplyContext.Success Then
                For Each currentModel As LKExamBoardGradeModel In ExamBoardGradeModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKExamBoardGradeViewModel()
                    currentViewModel.LKExamBoardGradeModel = currentModel
                    ExamBoardGradeViewModelLKList.Add(currentViewModel)
                Next

                ' The grade list is stored as returned; nothing here filters it by exam board.
                Me.ExamBoardGradeLK = ExamBoardGradeViewModelLKList
            Else
                Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
            End If

            RaisePropertyChanged("AvailableExamBoardGradeLK")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            Dim LearningDurationProxy As New LearningDurationProxy
            Dim LearningDurationModelLKListReplyContext As ServerLKModelListReplyContext(Of LKLearningDurationModel)
            ' Learning durations are the last of the twelve lookups, so their notifications are
            ' the final ones raised by the first call.
            LearningDurationModelLKListReplyContext = Await LearningDurationProxy.LearningDurationLookupAsync("", False).ConfigureAwait(False)
            Dim LearningDurationViewModelLKList As New List(Of LKLearningDurationViewModel)
            If LearningDurationModelLKListReplyContext.Success Then
                For Each currentModel As LKLearningDurationModel In LearningDurationModelLKListReplyContext.ModelList
                    Dim currentViewModel As New LKLearningDurationViewModel()
                    currentViewModel.LKLearningDurationModel = currentModel
                    LearningDurationViewModelLKList.Add(currentViewModel)
                Next

                ' As with the others, the property is set only after the list is fully built.
                Me.LearningDurationLK = LearningDurationViewModelLKList
            Else
                Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
            End If

            RaisePropertyChanged("AvailableLearningDurationLK")
            RaisePropertyChanged("LearningDuration_DisplayName")
            RaisePropertyChanged("LearningDuration_DisplayName")
        End If

        ' This line is reached on both the loaded and already-loaded paths, which is why the
        ' result says nothing about success.
        Return True

    End Function

End Class
