' Fills the pupil record's lookup lists on demand, one list per call, chosen by the enum value
' passed in. Each case follows the same path: if its list property is still Nothing, it awaits the
' matching proxy's lookup call, and on failure shows an error and leaves the property Nothing. On
' success it wraps every returned model in its lookup view model, stores the new list and raises
' PropertyChanged so bound combo boxes reread it. A list already loaded is never fetched again, so
' repeated calls are cheap once a lookup has succeeded.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel


#Region "Load List Methods"


    ''' <summary>
    ''' The debugger steps over this method, so breakpoints set inside it only stop execution when
    ''' step-through handling is turned off.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function LoadListLookups(ListLookup As vmPupilListLookupEnum) As Task

        ' Only the case matching ListLookup runs; an enum value with no case here falls through
        ' the Select and the method completes without doing anything.
        Select Case ListLookup
            Case vmPupilListLookupEnum.ExamBoard
                'populate ExamBoard combo box
                If Me.ExamBoardLK Is Nothing Then
                    Dim proxyEB As New ExamBoardProxy
                    ' Every lookup in this method is requested with an empty string and False, so
                    ' every list is fetched with the same arguments.
                    Dim wcr As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await proxyEB.ExamBoardLookupAsync("", False)

                    ' On failure the property stays Nothing, so the next call for this lookup
                    ' tries the server again instead of keeping a broken list.
                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading ExamBoard Lookup", wcr.ErrorContext.ToString)
                        ' Exit Function ends the whole method, but since only one case runs per
                        ' call, no other lookup is affected.
                        Exit Function
                    End If

                    ' A new list is built instead of adding to an existing one, so the property
                    ' only ever holds the result of a single reply.
                    Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
                    ' Items keep the reply's order; for example, a reply with three exam boards
                    ' gives ExamBoardLK three view models in that same order, and an empty reply
                    ' gives an empty but non-Nothing list.
                    For Each modItem As LKExamBoardModel In wcr.ModelList
                        Dim vwItem As New LKExamBoardViewModel
                        vwItem.LKExamBoardModel = modItem
                        Me.ExamBoardLK.Add(vwItem)
                    Next
                    ' List(Of T) raises no change notifications of its own, so raising
                    ' PropertyChanged only after the loop lets bound controls read the finished
                    ' list in one pass.
                    RaisePropertyChanged("ExamBoardLK")
                End If

            ' Same pattern as the ExamBoard case: check for Nothing, fetch, stop on failure, wrap
            ' each model, then notify.
            Case vmPupilListLookupEnum.LeaveReason
                'populate LeaveReason combo box
                If Me.LeaveReasonLK Is Nothing Then
                    Dim proxyLR As New LeaveReasonProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await proxyLR.LeaveReasonLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                    For Each modItem As LKLeaveReasonModel In wcr.ModelList
                        Dim vwItem As New LKLeaveReasonViewModel
                        vwItem.LKLeaveReasonModel = modItem
                        Me.LeaveReasonLK.Add(vwItem)
                    Next
                    RaisePropertyChanged("LeaveReasonLK")
                End If

            ' Discount codes load through the same fetch, wrap and notify steps, using
            ' DiscountCodeProxy.
            Case vmPupilListLookupEnum.DiscountCode
                'populate DiscountCode combo box
                If Me.DiscountCodeLK Is Nothing Then
                    Dim proxyDC As New DiscountCodeProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await proxyDC.DiscountCodeLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading DiscountCode Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                    For Each modItem As LKDiscountCodeModel In wcr.ModelList
                        Dim vwItem As New LKDiscountCodeViewModel
                        vwItem.LKDiscountCodeModel = modItem
                        Me.DiscountCodeLK.Add(vwItem)
                    Next
                    RaisePropertyChanged("DiscountCodeLK")
                End If

            ' Learning durations follow the same steps; the property name passed to
            ' RaisePropertyChanged must match LearningDurationLK exactly or bindings will not
            ' refresh.
            Case vmPupilListLookupEnum.LearningDuration
                'populate LearningDuration combo box
                If Me.LearningDurationLK Is Nothing Then
                    Dim proxyLD As New LearningDurationProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await proxyLD.LearningDurationLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading LearningDuration Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
                    For Each modItem As LKLearningDurationModel In wcr.ModelList
                        Dim vwItem As New LKLearningDurationViewModel
                        vwItem.LKLearningDurationModel = modItem
                        Me.LearningDurationLK.Add(vwItem)
                    Next
                    RaisePropertyChanged("LearningDurationLK")
                End If


            ' Genres follow the same steps with GenreProxy and LKGenreViewModel.
            Case vmPupilListLookupEnum.Genre
                'populate Genre combo box
                If Me.GenreLK Is Nothing Then
                    Dim proxyGN As New GenreProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKGenreModel) = Await proxyGN.GenreLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading Genre Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.GenreLK = New List(Of LKGenreViewModel)
                    For Each modItem As LKGenreModel In wcr.ModelList
                        Dim vwItem As New LKGenreViewModel
                        vwItem.LKGenreModel = modItem
                        Me.GenreLK.Add(vwItem)
                    Next
                    RaisePropertyChanged("GenreLK")
                End If

            ' Subjects follow the same steps with SubjectProxy and LKSubjectViewModel.
            Case vmPupilListLookupEnum.Subject
                'populate Subject combo box
                If Me.SubjectLK Is Nothing Then
                    Dim proxySJ As New SubjectProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKSubjectModel) = Await proxySJ.SubjectLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading Subject Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.SubjectLK = New List(Of LKSubjectViewModel)
                    For Each modItem As LKSubjectModel In wcr.ModelList
                        Dim vwItem As New LKSubjectViewModel
                        vwItem.LKSubjectModel = modItem
                        Me.SubjectLK.Add(vwItem)
                    Next
                    RaisePropertyChanged("SubjectLK")
                End If

            ' VAT codes follow the same steps with VATCodeProxy and LKVATCodeViewModel.
            Case vmPupilListLookupEnum.VATCode
                'populate VATCode combo box
                If Me.VATCodeLK Is Nothing Then
                    Dim proxyVT As New VATCodeProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await proxyVT.VATCodeLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading VATCode Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                    For Each modItem As LKVATCodeModel In wcr.ModelList
                        Dim vwItem As New LKVATCodeViewModel
                        vwItem.LKVATCodeModel = modItem
                        Me.VATCodeLK.Add(vwItem)
                    Next
                    RaisePropertyChanged("VATCodeLK")
                End If

            ' Ledger codes follow the same steps; the local is named proxyVT but holds a
            ' LedgerCodeProxy, and it is scoped to this case so it does not clash with the VATCode
            ' case.
            Case vmPupilListLookupEnum.LedgerCode
                'populate LedgerCode combo box
                If Me.LedgerCodeLK Is Nothing Then
                    Dim proxyVT As New LedgerCodeProxy
                    Dim wcr As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await proxyVT.LedgerCodeLookupAsync("", False)

                    If wcr.Success = False Then
                        DisplayErrorMessage("Error Loading LedgerCode Lookup", wcr.ErrorContext.ToString)
                        Exit Function
                    End If

                    Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                    For Each modItem As LKLedgerCodeModel In wcr.ModelList
                        Dim vwItem As New LKLedgerCodeViewModel
                        vwItem.LKLedgerCodeModel = modItem
                        Me.LedgerCodeLK.Add(vwItem)
                    Next
                    ' As in the other cases, the string passed here has to match the property
                    ' name, because bindings look up the changed property by that text.
                    RaisePropertyChanged("LedgerCodeLK")
                End If


        End Select

    End Function

#End Region


End Class
