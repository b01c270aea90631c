' Fills the debtor record card's drop-down lookup lists on demand, one list per call, chosen by a
' vmDebtorListLookupEnum value. Each branch follows the same path. If its list property is still
' Nothing, it creates the matching data proxy and awaits that proxy's lookup call. It then wraps
' every returned model in a lookup view model and publishes the finished list through a
' property-change notification. The lists stay on the view model and act as a cache, so callers
' can ask for the same lookup repeatedly and only the first successful request reaches the server.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel

#Region "LookupLists"

#Region "Lookup Lists"

    ''' <summary>
    ''' Loads at most one lookup list per call; an enum value with no matching Case falls through
    ''' the Select and the method returns without doing anything. Because it is Async, callers
    ''' should await it before reading the list property, or rely on the change notification raised
    ''' at the end of each branch.
    ''' </summary>
    Public Async Function LoadListLookups(ByVal ListLookup As vmDebtorListLookupEnum) As Task

        Select Case ListLookup

            Case vmDebtorListLookupEnum.LeaveReason

                ' The Nothing check is the only cache test: once a list exists, even an empty one,
                ' this branch is skipped on every later call, so server-side changes to the lookup
                ' are not picked up until the property is set back to Nothing.
                If Me.LeaveReasonLK Is Nothing = True Then

                    Dim Proxy As New LeaveReasonProxy
                    ' Every branch passes the same empty string and False to its proxy lookup
                    ' call; the reply reports Success and, on failure, an ErrorContext instead of
                    ' a usable ModelList.
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await Proxy.LeaveReasonLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        ' On failure the list is left as Nothing, so the next call for this lookup
                        ' tries the server again rather than caching the error.
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        ' A new list is built rather than filling an existing one; with an empty
                        ' ModelList this still produces an empty, non-Nothing list, which counts
                        ' as loaded from then on.
                        Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)

                        ' Each server model is wrapped one-to-one in its view model, keeping the
                        ' server's order; for example three leave reasons in the reply give three
                        ' LKLeaveReasonViewModel entries in the same sequence.
                        For Each iModel As LKLeaveReasonModel In ModelListInfo.ModelList
                            Dim vm As New LKLeaveReasonViewModel
                            vm.LKLeaveReasonModel = iModel
                            Me.LeaveReasonLK.Add(vm)
                        Next

                        ' Raised only after the list is fully populated, so bound controls refresh
                        ' once with the complete set; the string must match the property name
                        ' exactly or bindings will not update.
                        RaisePropertyChanged("LeaveReasonLK")

                    End If

                End If

            ' The remaining branches repeat the LeaveReason pattern for their own proxy, model
            ' type, view model type and property name; a new lookup needs a new enum value and a
            ' matching Case written the same way.
            Case vmDebtorListLookupEnum.DiscountCode

                If Me.DiscountCodeLK Is Nothing = True Then

                    Dim Proxy As New DiscountCodeProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKDiscountCodeModel) = Await Proxy.DiscountCodeLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading DiscountCode Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)

                        For Each iModel As LKDiscountCodeModel In ModelListInfo.ModelList
                            Dim vm As New LKDiscountCodeViewModel
                            vm.LKDiscountCodeModel = iModel
                            Me.DiscountCodeLK.Add(vm)
                        Next

                        RaisePropertyChanged("DiscountCodeLK")

                    End If

                End If


            Case vmDebtorListLookupEnum.LearningDuration

                If Me.LearningDurationLK Is Nothing = True Then

                    Dim Proxy As New LearningDurationProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await Proxy.LearningDurationLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading LearningDuration Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)

                        For Each iModel As LKLearningDurationModel In ModelListInfo.ModelList
                            Dim vm As New LKLearningDurationViewModel
                            vm.LKLearningDurationModel = iModel
                            Me.LearningDurationLK.Add(vm)
                        Next

                        RaisePropertyChanged("LearningDurationLK")

                    End If

                End If

            Case vmDebtorListLookupEnum.Genre

                If Me.GenreLK Is Nothing = True Then

                    Dim Proxy As New GenreProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKGenreModel) = Await Proxy.GenreLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading Genre Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.GenreLK = New List(Of LKGenreViewModel)

                        For Each iModel As LKGenreModel In ModelListInfo.ModelList
                            Dim vm As New LKGenreViewModel
                            vm.LKGenreModel = iModel
                            Me.GenreLK.Add(vm)
                        Next

                        RaisePropertyChanged("GenreLK")

                    End If

                End If

            Case vmDebtorListLookupEnum.Subject

                If Me.SubjectLK Is Nothing = True Then

                    Dim Proxy As New SubjectProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKSubjectModel) = Await Proxy.SubjectLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading Subject Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.SubjectLK = New List(Of LKSubjectViewModel)

                        For Each iModel As LKSubjectModel In ModelListInfo.ModelList
                            Dim vm As New LKSubjectViewModel
                            vm.LKSubjectModel = iModel
                            Me.SubjectLK.Add(vm)
                        Next

                        RaisePropertyChanged("SubjectLK")

                    End If

                End If

            Case vmDebtorListLookupEnum.LedgerCode

                If Me.LedgerCodeLK Is Nothing = True Then

                    Dim Proxy As New LedgerCodeProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await Proxy.LedgerCodeLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading LedgerCode Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)

                        For Each iModel As LKLedgerCodeModel In ModelListInfo.ModelList
                            Dim vm As New LKLedgerCodeViewModel
                            vm.LKLedgerCodeModel = iModel
                            Me.LedgerCodeLK.Add(vm)
                        Next

                        RaisePropertyChanged("LedgerCodeLK")

                    End If

                End If

            ' VATCode follows the same load-once rule: a successful reply, even an empty one,
            ' fixes VATCodeLK until it is cleared, while a failed one leaves it Nothing for a
            ' retry.
            Case vmDebtorListLookupEnum.VATCode

                If Me.VATCodeLK Is Nothing = True Then

                    Dim Proxy As New VATCodeProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await Proxy.VATCodeLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading VATCode Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.VATCodeLK = New List(Of LKVATCodeViewModel)

                        For Each iModel As LKVATCodeModel In ModelListInfo.ModelList
                            Dim vm As New LKVATCodeViewModel
                            vm.LKVATCodeModel = iModel
                            Me.VATCodeLK.Add(vm)
                        Next

                        RaisePropertyChanged("VATCodeLK")

                    End If

                End If

            Case vmDebtorListLookupEnum.ServiceType

                If Me.ServiceTypeLK Is Nothing = True Then

                    Dim Proxy As New ServiceTypeProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKServiceTypeModel) = Await Proxy.ServiceTypeLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading ServiceType Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)

                        For Each iModel As LKServiceTypeModel In ModelListInfo.ModelList
                            Dim vm As New LKServiceTypeViewModel
                            vm.LKServiceTypeModel = iModel
                            Me.ServiceTypeLK.Add(vm)
                        Next

                        RaisePropertyChanged("ServiceTypeLK")

                    End If

                End If

            ' Last lookup handled here; when adding a branch, keep the error title, property name
            ' and RaisePropertyChanged string aligned with that lookup, since each branch names
            ' its own.
            Case vmDebtorListLookupEnum.ExamBoard

                If Me.ExamBoardLK Is Nothing = True Then

                    Dim Proxy As New ExamBoardProxy
                    Dim ModelListInfo As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await Proxy.ExamBoardLookupAsync("", False)

                    'Check that the information was loaded
                    If ModelListInfo.Success = False Then

                        DisplayErrorMessage("Error Loading ExamBoard Lookup", ModelListInfo.ErrorContext.ToString)

                    Else

                        Me.ExamBoardLK = New List(Of LKExamBoardViewModel)

                        For Each iModel As LKExamBoardModel In ModelListInfo.ModelList
                            Dim vm As New LKExamBoardViewModel
                            vm.LKExamBoardModel = iModel
                            Me.ExamBoardLK.Add(vm)
                        Next

                        RaisePropertyChanged("ExamBoardLK")

                    End If

                End If

        End Select

    End Function

#End Region

#End Region

End Class
