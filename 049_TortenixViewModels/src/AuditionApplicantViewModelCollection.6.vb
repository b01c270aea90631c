' Fills the reference lists that pickers on an audition applicant collection draw from, by
' fetching twelve kinds of lookup record in turn and wrapping each one in a view model.
' LoadLookups runs the same pattern for each kind: create the proxy, await its lookup call,
' convert the returned models into a new list, store that list on the matching property, then
' raise change notifications. The inherited LookupsLoaded flag is shared state that makes the
' fetch happen at most once per instance. IsDependancyViewModel makes the whole fetch a no-op.
' Every request is awaited before the next one starts, so the lists fill one after another rather
' than in parallel.
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Core

Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

    ''' <summary>
    ''' Overrides the base loader and always returns True, whether or not any lookup succeeded, so
    ''' callers cannot tell from the result whether the lists hold data. A failed lookup leaves its
    ''' list empty instead of stopping the method, and the later lookups still run.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' A second call after the first has started returns True at once without waiting, so it
        ' can finish while the lists are still being filled.
        If Not LookupsLoaded Then
            ' The flag is set before the first Await, so a re-entrant call made while a request is
            ' pending skips the fetch. If a lookup call throws, the flag is already True and later
            ' calls will not retry.
            LookupsLoaded = True
            ' A dependency view model never fetches anything. It still has LookupsLoaded set, so
            ' its lists keep whatever values they held before the call.
            If Not IsDependancyViewModel Then
                'Audition
                Dim bAuditionRecordParent As Tortenix.DataProxy.AuditionProxy = New Tortenix.DataProxy.AuditionProxy
                ' Each proxy is created locally and used for one request only. This method uses
                ' the same arguments, an empty string and False, for all twelve lookup calls.
                Dim AuditionmodLKListReply As ServerLKModelListReplyContext(Of LKAuditionModel) =
                    Await bAuditionRecordParent.AuditionLookupAsync("", False)

                ' The new list is built in a local variable and assigned in one step. Bound views
                ' therefore never see a half-filled list, only the old one or the complete new
                ' one.
                Dim AuditionlkRecords As New List(Of LKAuditionViewModel)
                If AuditionmodLKListReply.Success Then
                    ' Wrappers keep the server's order. For example, a reply with three models
                    ' yields three LKAuditionViewModel entries, the first wrapping the first
                    ' model.
                    For Each bAuditionLK As LKAuditionModel In AuditionmodLKListReply.ModelList
                        Dim bLKRecord = New LKAuditionViewModel()
                        ' The wrapper holds the reply's model object itself, so whatever is shown
                        ' reads from that object.
                        bLKRecord.LKAuditionModel = bAuditionLK
                        AuditionlkRecords.Add(bLKRecord)
                    Next
                    ' This replaces the list reference rather than adding to the old list. Code
                    ' holding the previous list keeps the old contents.
                    Me.AuditionLK = AuditionlkRecords
                Else
                    ' On failure the property gets an empty list, not Nothing, so anything that
                    ' enumerates AuditionLK after this point needs no null check.
                    Me.AuditionLK = New List(Of LKAuditionViewModel)
                End If
                ' The notifications are raised only after the property is assigned, so bindings
                ' that re-read these names see the new list.
                RaisePropertyChanged("AvailableAuditionLK")
                'Reference Control
                RaisePropertyChanged("Audition_DisplayName")
                ' The display-name notifications are raised after the list notification, so
                ' anything re-read under these names sees the list that was just assigned.
                RaisePropertyChanged("Audition_DisplayName")

                'DiscountCode
                Dim bDiscountCodeRecordParent As Tortenix.DataProxy.DiscountCodeProxy = New Tortenix.DataProxy.DiscountCodeProxy
                ' The discount code request starts only after the audition list and its
                ' notifications are complete. The lists therefore fill in the order written here.
                Dim DiscountCodemodLKListReply As ServerLKModelListReplyContext(Of LKDiscountCodeModel) =
                    Await bDiscountCodeRecordParent.DiscountCodeLookupAsync("", False)

                Dim DiscountCodelkRecords As New List(Of LKDiscountCodeViewModel)
                If DiscountCodemodLKListReply.Success Then
                    For Each bDiscountCodeLK As LKDiscountCodeModel In DiscountCodemodLKListReply.ModelList
                        Dim bLKRecord = New LKDiscountCodeViewModel()
                        ' Same wrapping as for auditions: one LKDiscountCodeViewModel per returned
                        ' model, in reply order.
                        bLKRecord.LKDiscountCodeModel = bDiscountCodeLK
                        DiscountCodelkRecords.Add(bLKRecord)
                    Next
                    Me.DiscountCodeLK = DiscountCodelkRecords
                Else
                    ' A failed discount code reply leaves DiscountCodeLK as an empty list. The
                    ' lookups that follow still run.
                    Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                End If
                RaisePropertyChanged("AvailableDiscountCodeLK")
                'Reference Control
                RaisePropertyChanged("DiscountCode_DisplayName")
                ' The discount code list is announced under two display names,
                ' DiscountCode_DisplayName and DiscountCodeID_DisplayName, so bindings under
                ' either name re-read.
                RaisePropertyChanged("DiscountCodeID_DisplayName")

                'Bursary
                Dim bBursaryRecordParent As Tortenix.DataProxy.BursaryProxy = New Tortenix.DataProxy.BursaryProxy
                ' For example, if this reply succeeds with four bursaries, BursaryLK ends with
                ' four wrappers. If it fails, BursaryLK is empty and the VAT code request still
                ' follows.
                Dim BursarymodLKListReply As ServerLKModelListReplyContext(Of LKBursaryModel) =
                    Await bBursaryRecordParent.BursaryLookupAsync("", False)

                Dim BursarylkRecords As New List(Of LKBursaryViewModel)
                If BursarymodLKListReply.Success Then
                    For Each bBursaryLK As LKBursaryModel In BursarymodLKListReply.ModelList
                        Dim bLKRecord = New LKBursaryViewModel()
                        bLKRecord.LKBursaryModel = bBursaryLK
                        BursarylkRecords.Add(bLKRecord)
                    Next
                    Me.BursaryLK = BursarylkRecords
                Else
                    Me.BursaryLK = New List(Of LKBursaryViewModel)
                End If
                RaisePropertyChanged("AvailableBursaryLK")
                'Reference Control
                RaisePropertyChanged("Bursary_DisplayName")
                ' The single bursary list is announced under three display names, so each of those
                ' properties is notified after BursaryLK changes.
                RaisePropertyChanged("Bursary1_DisplayName")
                RaisePropertyChanged("Bursary2_DisplayName")

                'VATCode
                Dim bVATCodeRecordParent As Tortenix.DataProxy.VATCodeProxy = New Tortenix.DataProxy.VATCodeProxy
                ' VAT codes use the same request, wrap and assign steps. Only the proxy, the model
                ' types and the target property differ.
                Dim VATCodemodLKListReply As ServerLKModelListReplyContext(Of LKVATCodeModel) =
                    Await bVATCodeRecordParent.VATCodeLookupAsync("", False)

                Dim VATCodelkRecords As New List(Of LKVATCodeViewModel)
                If VATCodemodLKListReply.Success Then
                    For Each bVATCodeLK As LKVATCodeModel In VATCodemodLKListReply.ModelList
                        Dim bLKRecord = New LKVATCodeViewModel()
                        bLKRecord.LKVATCodeModel = bVATCodeLK
                        VATCodelkRecords.Add(bLKRecord)
                    Next
                    Me.VATCodeLK = VATCodelkRecords
                Else
                    ' A failed VAT code reply still assigns a fresh empty list, which replaces any
                    ' list loaded earlier.
                    Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                End If
                RaisePropertyChanged("AvailableVATCodeLK")
                'Reference Control
                RaisePropertyChanged("VATCode_DisplayName")
                RaisePropertyChanged("VATCode_DisplayName")

                'InterestSource
                Dim bInterestSourceRecordParent As Tortenix.DataProxy.InterestSourceProxy = New Tortenix.DataProxy.InterestSourceProxy
                ' Interest sources follow the same pattern, with InterestSourceLK as the target.
                Dim InterestSourcemodLKListReply As ServerLKModelListReplyContext(Of LKInterestSourceModel) =
                    Await bInterestSourceRecordParent.InterestSourceLookupAsync("", False)

                Dim InterestSourcelkRecords As New List(Of LKInterestSourceViewModel)
                If InterestSourcemodLKListReply.Success Then
                    For Each bInterestSourceLK As LKInterestSourceModel In InterestSourcemodLKListReply.ModelList
                        Dim bLKRecord = New LKInterestSourceViewModel()
                        bLKRecord.LKInterestSourceModel = bInterestSourceLK
                        InterestSourcelkRecords.Add(bLKRecord)
                    Next
                    Me.InterestSourceLK = InterestSourcelkRecords
                Else
                    Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
                End If
                RaisePropertyChanged("AvailableInterestSourceLK")
                'Reference Control
                RaisePropertyChanged("InterestSource_DisplayName")
                RaisePropertyChanged("InterestSource_DisplayName")

                'TortenixForm
                Dim bTortenixFormRecordParent As Tortenix.DataProxy.TortenixFormProxy = New Tortenix.DataProxy.TortenixFormProxy
                ' TortenixForm records are fetched with the same arguments as the other lookups.
                Dim TortenixFormmodLKListReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) =
                    Await bTortenixFormRecordParent.TortenixFormLookupAsync("", False)

                Dim TortenixFormlkRecords As New List(Of LKTortenixFormViewModel)
                If TortenixFormmodLKListReply.Success Then
                    For Each bTortenixFormLK As LKTortenixFormModel In TortenixFormmodLKListReply.ModelList
                        Dim bLKRecord = New LKTortenixFormViewModel()
                        bLKRecord.LKTortenixFormModel = bTortenixFormLK
                        TortenixFormlkRecords.Add(bLKRecord)
                    Next
                    Me.TortenixFormLK = TortenixFormlkRecords
                Else
                    Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
                End If
                RaisePropertyChanged("AvailableTortenixFormLK")
                'Reference Control
                RaisePropertyChanged("TortenixForm_DisplayName")
                ' The form list is announced under two display names, TortenixForm_DisplayName and
                ' AdditionalInformationForm_DisplayName, so both are notified when TortenixFormLK
                ' is replaced.
                RaisePropertyChanged("AdditionalInformationForm_DisplayName")

                'LeaveReason
                Dim bLeaveReasonRecordParent As Tortenix.DataProxy.LeaveReasonProxy = New Tortenix.DataProxy.LeaveReasonProxy
                ' Leave reasons load next. Their list stays at its earlier value until this reply
                ' arrives and the assignment below runs.
                Dim LeaveReasonmodLKListReply As ServerLKModelListReplyContext(Of LKLeaveReasonModel) =
                    Await bLeaveReasonRecordParent.LeaveReasonLookupAsync("", False)

                Dim LeaveReasonlkRecords As New List(Of LKLeaveReasonViewModel)
                If LeaveReasonmodLKListReply.Success Then
                    For Each bLeaveReasonLK As LKLeaveReasonModel In LeaveReasonmodLKListReply.ModelList
                        Dim bLKRecord = New LKLeaveReasonViewModel()
                        bLKRecord.LKLeaveReasonModel = bLeaveReasonLK
                        LeaveReasonlkRecords.Add(bLKRecord)
                    Next
                    Me.LeaveReasonLK = LeaveReasonlkRecords
                Else
                    Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                End If
                RaisePropertyChanged("AvailableLeaveReasonLK")
                'Reference Control
                RaisePropertyChanged("LeaveReason_DisplayName")
                RaisePropertyChanged("LeaveReason_DisplayName")

                'Genre
                Dim bGenreRecordParent As Tortenix.DataProxy.GenreProxy = New Tortenix.DataProxy.GenreProxy
                ' Genres use the same pattern. Each list is independent, so a failure here does
                ' not affect GenreLK's neighbours.
                Dim GenremodLKListReply As ServerLKModelListReplyContext(Of LKGenreModel) =
                    Await bGenreRecordParent.GenreLookupAsync("", False)

                Dim GenrelkRecords As New List(Of LKGenreViewModel)
                If GenremodLKListReply.Success Then
                    For Each bGenreLK As LKGenreModel In GenremodLKListReply.ModelList
                        Dim bLKRecord = New LKGenreViewModel()
                        bLKRecord.LKGenreModel = bGenreLK
                        GenrelkRecords.Add(bLKRecord)
                    Next
                    Me.GenreLK = GenrelkRecords
                Else
                    Me.GenreLK = New List(Of LKGenreViewModel)
                End If
                RaisePropertyChanged("AvailableGenreLK")
                'Reference Control
                RaisePropertyChanged("Genre_DisplayName")
                RaisePropertyChanged("Genre_DisplayName")

                'Subject
                Dim bSubjectRecordParent As Tortenix.DataProxy.SubjectProxy = New Tortenix.DataProxy.SubjectProxy
                ' Subjects load before exam boards and grades. Code that needs all three must wait
                ' for the whole method, not just for the first assignments.
                Dim SubjectmodLKListReply As ServerLKModelListReplyContext(Of LKSubjectModel) =
                    Await bSubjectRecordParent.SubjectLookupAsync("", False)

                Dim SubjectlkRecords As New List(Of LKSubjectViewModel)
                If SubjectmodLKListReply.Success Then
                    For Each bSubjectLK As LKSubjectModel In SubjectmodLKListReply.ModelList
                        Dim bLKRecord = New LKSubjectViewModel()
                        bLKRecord.LKSubjectModel = bSubjectLK
                        SubjectlkRecords.Add(bLKRecord)
                    Next
                    Me.SubjectLK = SubjectlkRecords
                Else
                    Me.SubjectLK = New List(Of LKSubjectViewModel)
                End If
                RaisePropertyChanged("AvailableSubjectLK")
                'Reference Control
                RaisePropertyChanged("Subject_DisplayName")
                RaisePropertyChanged("Subject_DisplayName")

                'ExamBoard
                Dim bExamBoardRecordParent As Tortenix.DataProxy.ExamBoardProxy = New Tortenix.DataProxy.ExamBoardProxy
                ' Exam boards are fetched in their own request. ExamBoardLK is filled separately
                ' from the grades that follow.
                Dim ExamBoardmodLKListReply As ServerLKModelListReplyContext(Of LKExamBoardModel) =
                    Await bExamBoardRecordParent.ExamBoardLookupAsync("", False)

                Dim ExamBoardlkRecords As New List(Of LKExamBoardViewModel)
                If ExamBoardmodLKListReply.Success Then
                    For Each bExamBoardLK As LKExamBoardModel In ExamBoardmodLKListReply.ModelList
                        Dim bLKRecord = New LKExamBoardViewModel()
                        bLKRecord.LKExamBoardModel = bExamBoardLK
                        ExamBoardlkRecords.Add(bLKRecord)
                    Next
                    Me.ExamBoardLK = ExamBoardlkRecords
                Else
                    Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
                End If
                RaisePropertyChanged("AvailableExamBoardLK")
                'Reference Control
                RaisePropertyChanged("ExamBoard_DisplayName")
                RaisePropertyChanged("ExamBoard_DisplayName")

                'ExamBoardGrade
                Dim bExamBoardGradeRecordParent As Tortenix.DataProxy.ExamBoardGradeProxy = New Tortenix.DataProxy.ExamBoardGradeProxy
                ' Exam board grades come back as one flat list from their own request. This method
                ' does not filter them by exam board.
                Dim ExamBoardGrademodLKListReply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) =
                    Await bExamBoardGradeRecordParent.ExamBoardGradeLookupAsync("", False)

                Dim ExamBoardGradelkRecords As New List(Of LKExamBoardGradeViewModel)
                If ExamBoardGrademodLKListReply.Success Then
                    For Each bExamBoardGradeLK As LKExamBoardGradeModel In ExamBoardGrademodLKListReply.ModelList
                        Dim bLKRecord = New LKExamBoardGradeViewModel()
                        bLKRecord.LKExamBoardGradeModel = bExamBoardGradeLK
                        ExamBoardGradelkRecords.Add(bLKRecord)
                    Next
                    Me.ExamBoardGradeLK = ExamBoardGradelkRecords
                Else
                    Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
                End If
                RaisePropertyChanged("AvailableExamBoardGradeLK")
                'Reference Control
                RaisePropertyChanged("ExamBoardGrade_DisplayName")
                RaisePropertyChanged("ExamBoardGrade_DisplayName")

                'LearningDuration
                Dim bLearningDurationRecordParent As Tortenix.DataProxy.LearningDurationProxy = New Tortenix.DataProxy.LearningDurationProxy
                ' Learning durations are the last lookup. Once this list is assigned, all twelve
                ' lookup properties on a non-dependency instance hold a list, possibly empty.
                Dim LearningDurationmodLKListReply As ServerLKModelListReplyContext(Of LKLearningDurationModel) =
                    Await bLearningDurationRecordParent.LearningDurationLookupAsync("", False)

                Dim LearningDurationlkRecords As New List(Of LKLearningDurationViewModel)
                If LearningDurationmodLKListReply.Success Then
                    For Each bLearningDurationLK As LKLearningDurationModel In LearningDurationmodLKListReply.ModelList
                        Dim bLKRecord = New LKLearningDurationViewModel()
                        bLKRecord.LKLearningDurationModel = bLearningDurationLK
                        LearningDurationlkRecords.Add(bLKRecord)
                    Next
                    Me.LearningDurationLK = LearningDurationlkRecords
                Else
                    Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
                End If
                ' These are the final notifications. After them, every lookup list and display
                ' name this method handles has been announced once more.
                RaisePropertyChanged("AvailableLearningDurationLK")
                'Reference Control
                RaisePropertyChanged("LearningDuration_DisplayName")
                RaisePropertyChanged("LearningDuration_DisplayName")

            End If
        End If

        ' Reached on every path: repeat calls, dependency view models, and full loads with failed
        ' replies. The True result says only that the method finished, not whether any lookup
        ' succeeded.
        Return True
    End Function

End Class
