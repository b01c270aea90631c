' Fills ten lookup lists that this applicant view model offers for selection: exam sessions,
' discount codes, bursaries, VAT codes, interest sources, forms, leave reasons, exam board
' centres, exam board grades and subjects. Each list follows the same steps: call its proxy's
' lookup, wrap every returned model in its matching LK view model, store the list in its LK
' property, then raise change notifications for the Available list and the display-name properties
' that read from it. The lookups run one after another, so the total load time is the sum of all
' ten server calls. The LookupsLoaded flag makes the work happen at most once per instance.
Option Explicit On
Option Strict On

Imports System.Threading.Tasks

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Override of the base view model's lookup loader. It returns True on both paths, so the
    ''' result does not tell callers whether any individual lookup failed; failure only shows up as
    ''' an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' A second call on the same instance returns straight away without contacting the server
        ' again.
        If Me.LookupsLoaded Then
            Return True
        End If

        ' The flag is set before the first Await, not after the last one. A call that arrives
        ' while loading is still in progress therefore returns True at once instead of starting a
        ' duplicate load. It also means a load that fails part-way is not retried by a later call.
        Me.LookupsLoaded = True

        'Lookups
        Dim ExamSessionProxy As New ExamSessionProxy
        ' Because of ConfigureAwait(False), the code after this point may resume on a thread-pool
        ' thread instead of the caller's context. The property assignments and notifications below
        ' can therefore run off the thread that called this method.
        Dim ExamSessionLRC As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await ExamSessionProxy.ExamSessionLookupAsync("", False).ConfigureAwait(False)

        Dim ExamSessionList As New List(Of LKExamSessionViewModel)
        ' The reply's ModelList is read only when Success is True. For example, a successful reply
        ' with three session models gives three wrappers in the same order, and a failed reply is
        ' never enumerated.
        If ExamSessionLRC.Success Then
            For Each LKExamSessionModel As LKExamSessionModel In ExamSessionLRC.ModelList
                Dim LKExamSessionViewModel As New LKExamSessionViewModel
                ' Each wrapper receives the model object from the reply. Any change made through
                ' the view model is made to the same model instance that sits in the reply list.
                LKExamSessionViewModel.LKExamSessionModel = LKExamSessionModel
                ExamSessionList.Add(LKExamSessionViewModel)
            Next
            Me.ExamSessionLK = ExamSessionList
        Else
            ' On failure the property gets an empty list rather than Nothing, so bindings and any
            ' code that enumerates the property still see a valid list.
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If
        ' The Available list and the display name are refreshed only after the backing list has
        ' been replaced, so bound controls re-read the new contents rather than the old ones.
        Me.RaisePropertyChanged("AvailableExamSessionLK")
        Me.RaisePropertyChanged("ExamSession_DisplayName")
        Me.RaisePropertyChanged("ExamSession_DisplayName")

        Dim DiscountCodeProxy As New DiscountCodeProxy
        ' This lookup starts only once the exam session lookup has finished; none of the ten
        ' requests overlap.
        Dim DiscountCodeLRC As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await DiscountCodeProxy.DiscountCodeLookupAsync("", False).ConfigureAwait(False)

        Dim DiscountCodeList As New List(Of LKDiscountCodeViewModel)
        If DiscountCodeLRC.Success Then
            For Each LKDiscountCodeModel As LKDiscountCodeModel In DiscountCodeLRC.ModelList
                Dim LKDiscountCodeViewModel As New LKDiscountCodeViewModel
                LKDiscountCodeViewModel.LKDiscountCodeModel = LKDiscountCodeModel
                DiscountCodeList.Add(LKDiscountCodeViewModel)
            Next
            Me.DiscountCodeLK = DiscountCodeList
        Else
            Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableDiscountCodeLK")
        Me.RaisePropertyChanged("DiscountCode_DisplayName")
        ' The discount code lookup notifies both the code's display name and the display name for
        ' its ID field, since both read from DiscountCodeLK.
        Me.RaisePropertyChanged("DiscountCodeID_DisplayName")

        Dim BursaryProxy As New BursaryProxy
        Dim BursaryLRC As ServerLKModelListReplyContext(Of LKBursaryModel) = Await BursaryProxy.BursaryLookupAsync("", False).ConfigureAwait(False)

        Dim BursaryList As New List(Of LKBursaryViewModel)
        If BursaryLRC.Success Then
            For Each LKBursaryModel As LKBursaryModel In BursaryLRC.ModelList
                Dim LKBursaryViewModel As New LKBursaryViewModel
                LKBursaryViewModel.LKBursaryModel = LKBursaryModel
                BursaryList.Add(LKBursaryViewModel)
            Next
            Me.BursaryLK = BursaryList
        Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
        End If
        Me.RaisePropertyChanged("AvailableBursaryLK")
        Me.RaisePropertyChanged("Bursary_DisplayName")
        ' One bursary list feeds three display names. A change to BursaryLK has to notify every
        ' field that takes its text from that list.
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")

        Dim VATCodeProxy As New VATCodeProxy
        Dim VATCodeLRC As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("", False).ConfigureAwait(False)

        Dim VATCodeList As New List(Of LKVATCodeViewModel)
        If VATCodeLRC.Success Then
            For Each LKVATCodeModel As LKVATCodeModel In VATCodeLRC.ModelList
                Dim LKVATCodeViewModel As New LKVATCodeViewModel
                LKVATCodeViewModel.LKVATCodeModel = LKVATCodeModel
                VATCodeList.Add(LKVATCodeViewModel)
            Next
            Me.VATCodeLK = VATCodeList
        Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableVATCodeLK")
        Me.RaisePropertyChanged("VATCode_DisplayName")
        Me.RaisePropertyChanged("VATCode_DisplayName")

        Dim InterestSourceProxy As New InterestSourceProxy
        Dim InterestSourceLRC As ServerLKModelListReplyContext(Of LKInterestSourceModel) = Await InterestSourceProxy.InterestSourceLookupAsync("", False).ConfigureAwait(False)

        Dim InterestSourceList As New List(Of LKInterestSourceViewModel)
        If InterestSourceLRC.Success Then
            For Each LKInterestSourceModel As LKInterestSourceModel In InterestSourceLRC.ModelList
                Dim LKInterestSourceViewModel As New LKInterestSourceViewModel
                LKInterestSourceViewModel.LKInterestSourceModel = LKInterestSourceModel
                InterestSourceList.Add(LKInterestSourceViewModel)
            Next
            Me.InterestSourceLK = InterestSourceList
        Else
            Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
        End If
        Me.RaisePropertyChanged("AvailableInterestSourceLK")
        Me.RaisePropertyChanged("InterestSource_DisplayName")
        ' As with the other lookups, a failed interest source reply leaves an empty list, and the
        ' notifications are still raised.
        Me.RaisePropertyChanged("InterestSource_DisplayName")

        Dim TortenixFormProxy As New TortenixFormProxy
        Dim TortenixFormLRC As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await TortenixFormProxy.TortenixFormLookupAsync("", False).ConfigureAwait(False)

        Dim TortenixFormList As New List(Of LKTortenixFormViewModel)
        If TortenixFormLRC.Success Then
            For Each LKTortenixFormModel As LKTortenixFormModel In TortenixFormLRC.ModelList
                Dim LKTortenixFormViewModel As New LKTortenixFormViewModel
                LKTortenixFormViewModel.LKTortenixFormModel = LKTortenixFormModel
                TortenixFormList.Add(LKTortenixFormViewModel)
            Next
            Me.TortenixFormLK = TortenixFormList
        Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
        End If
        Me.RaisePropertyChanged("AvailableTortenixFormLK")
        Me.RaisePropertyChanged("TortenixForm_DisplayName")
        ' The same form lookup list also provides the display name for the additional information
        ' form field, so that field is refreshed here as well.
        Me.RaisePropertyChanged("AdditionalInformationForm_DisplayName")

        Dim LeaveReasonProxy As New LeaveReasonProxy
        Dim LeaveReasonLRC As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False).ConfigureAwait(False)

        Dim LeaveReasonList As New List(Of LKLeaveReasonViewModel)
        If LeaveReasonLRC.Success Then
            For Each LKLeaveReasonModel As LKLeaveReasonModel In LeaveReasonLRC.ModelList
                Dim LKLeaveReasonViewModel As New LKLeaveReasonViewModel
                LKLeaveReasonViewModel.LKLeaveReasonModel = LKLeaveReasonModel
                LeaveReasonList.Add(LKLeaveReasonViewModel)
            Next
            Me.LeaveReasonLK = LeaveReasonList
        Else
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
        End If
        Me.RaisePropertyChanged("AvailableLeaveReasonLK")
        Me.RaisePropertyChanged("LeaveReason_DisplayName")
        Me.RaisePropertyChanged("LeaveReason_DisplayName")

        Dim ExamBoardCentreProxy As New ExamBoardCentreProxy
        Dim ExamBoardCentreLRC As ServerLKModelListReplyContext(Of LKExamBoardCentreModel) = Await ExamBoardCentreProxy.ExamBoardCentreLookupAsync("", False).ConfigureAwait(False)

        Dim ExamBoardCentreList As New List(Of LKExamBoardCentreViewModel)
        If ExamBoardCentreLRC.Success Then
            For Each LKExamBoardCentreModel As LKExamBoardCentreModel In ExamBoardCentreLRC.ModelList
                Dim LKExamBoardCentreViewModel As New LKExamBoardCentreViewModel
                LKExamBoardCentreViewModel.LKExamBoardCentreModel = LKExamBoardCentreModel
                ExamBoardCentreList.Add(LKExamBoardCentreViewModel)
            Next
            Me.ExamBoardCentreLK = ExamBoardCentreList
        Else
            Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
        End If
        Me.RaisePropertyChanged("AvailableExamBoardCentreLK")
        Me.RaisePropertyChanged("ExamBoardCentre_DisplayName")
        ' Exam board centre entries also supply the display name for the exam centre field.
        Me.RaisePropertyChanged("ExamCentre_DisplayName")

        Dim ExamBoardGradeProxy As New ExamBoardGradeProxy
        Dim ExamBoardGradeLRC As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync("", False).ConfigureAwait(False)

        Dim ExamBoardGradeList As New List(Of LKExamBoardGradeViewModel)
        If ExamBoardGradeLRC.Success Then
            For Each LKExamBoardGradeModel As LKExamBoardGradeModel In ExamBoardGradeLRC.ModelList
                Dim LKExamBoardGradeViewModel As New LKExamBoardGradeViewModel
                LKExamBoardGradeViewModel.LKExamBoardGradeModel = LKExamBoardGradeModel
                ExamBoardGradeList.Add(LKExamBoardGradeViewModel)
            Next
            Me.ExamBoardGradeLK = ExamBoardGradeList
        Else
            Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
        End If
        Me.RaisePropertyChanged("AvailableExamBoardGradeLK")
        Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")
        ' The grade list is replaced in full on every load. Entries are not merged with any
        ' previous contents.
        Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")

        Dim SubjectProxy As New SubjectProxy
        ' The subject lookup is the last request, and it waits for all nine earlier calls to
        ' finish.
        Dim SubjectLRC As ServerLKModelListReplyContext(Of LKSubjectModel) = Await SubjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)

        Dim SubjectList As New List(Of LKSubjectViewModel)
        If SubjectLRC.Success Then
            For Each LKSubjectModel As LKSubjectModel In SubjectLRC.ModelList
                Dim LKSubjectViewModel As New LKSubjectViewModel
                LKSubjectViewModel.LKSubjectModel = LKSubjectModel
                SubjectList.Add(LKSubjectViewModel)
            Next
            Me.SubjectLK = SubjectList
        Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)
        End If
        Me.RaisePropertyChanged("AvailableSubjectLK")
        Me.RaisePropertyChanged("Subject_DisplayName")
        Me.RaisePropertyChanged("Subject_DisplayName")

        ' This point is reached whether or not the lookups succeeded, because each failure was
        ' already turned into an empty list above.
        Return True

    End Function


End Class
