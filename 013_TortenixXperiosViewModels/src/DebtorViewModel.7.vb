' Lazily fills the debtor view model's lookup lists, one list per call, chosen by a
' VMDebtorListLookupEnum value. Each branch checks whether its list property is still Nothing and,
' if so, awaits the matching proxy's lookup call. On failure it shows an error dialog; on success
' it wraps every returned model in its LK view model and raises a property change. A list that has
' been loaded is reused, so only the first successful call per lookup reaches the proxy.
Imports System.Linq
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DebtorViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

    ''' <summary>
    ''' Callers pick one lookup per call; loading several lists means awaiting this once per enum
    ''' value, and the calls are independent of each other.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMDebtorListLookupEnum) As Threading.Tasks.Task
        ' An enum value with no matching Case below falls through the Select, so nothing is
        ' fetched and no notification is raised.
        Select Case ListLookup
            Case VMDebtorListLookupEnum.ExamBoard
                ' Nothing means not yet loaded; a populated list, even an empty one,
                ' short-circuits the fetch and makes repeat calls cheap.
                If Me.ExamBoardLK Is Nothing Then
                    ' The field is set only after this await completes, so two overlapping calls
                    ' for the same lookup can both pass the Nothing check and both fetch; the
                    ' later reply then replaces the first list.
                    Dim Reply = Await New ExamBoardProxy(UseMaster, False).ExamBoardLookupAsync("")
                    If Not Reply.Success Then
                        ' On failure the property is left as Nothing, so a later call for the same
                        ' lookup tries the proxy again rather than keeping a broken list.
                        BaseViewModel.DisplayErrorMessage("Error Loading ExamBoard Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        ' A fresh list is built on success even if ModelList is empty; with zero
                        ' models the property becomes an empty list, not Nothing, so that lookup
                        ' is never refetched.
                        Me.ExamBoardLK = New List(Of LKExamBoardViewModel)

                        ' Each model is wrapped one to one in order, so three returned models give
                        ' a three-item ExamBoardLK in the proxy's order.
                        For Each model In Reply.ModelList
                            Me.ExamBoardLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = model})
                        Next

                        ' The change is raised only after the list is fully populated, so bound
                        ' controls are told to read ExamBoardLK after all items have been added.
                        RaisePropertyChanged("ExamBoardLK")
                    End If
                End If
            ' Same lazy pattern as ExamBoard, using LeaveReasonProxy and LeaveReasonLK; each
            ' branch guards only its own property, so loading one lookup never blocks or reloads
            ' another.
            Case VMDebtorListLookupEnum.LeaveReason
                If Me.LeaveReasonLK Is Nothing Then
                    Dim Reply = Await New LeaveReasonProxy(UseMaster, False).LeaveReasonLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        ' Only this branch assigns LeaveReasonLK, so once it is set here it stays
                        ' cached for the life of this view model.
                        Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)

                        For Each model In Reply.ModelList
                            Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = model})
                        Next

                        RaisePropertyChanged("LeaveReasonLK")
                    End If
                End If
            ' Discount codes follow the same pattern; the error title names the lookup, which
            ' tells the user which of the lists failed.
            Case VMDebtorListLookupEnum.DiscountCode
                If Me.DiscountCodeLK Is Nothing Then
                    Dim Reply = Await New DiscountCodeProxy(UseMaster, False).DiscountCodeLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading DiscountCode Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)

                        For Each model In Reply.ModelList
                            Me.DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = model})
                        Next

                        RaisePropertyChanged("DiscountCodeLK")
                    End If
                End If
            ' Learning durations are loaded through LearningDurationProxy with the same UseMaster
            ' flag as every other branch, so all lookups read from the same source choice.
            Case VMDebtorListLookupEnum.LearningDuration
                If Me.LearningDurationLK Is Nothing Then
                    Dim Reply = Await New LearningDurationProxy(UseMaster, False).LearningDurationLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading LearningDuration Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)

                        For Each model In Reply.ModelList
                            Me.LearningDurationLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = model})
                        Next

                        RaisePropertyChanged("LearningDurationLK")
                    End If
                End If
            ' Genre lookup: the empty string argument is passed unchanged, as in the other
            ' branches.
            Case VMDebtorListLookupEnum.Genre
                If Me.GenreLK Is Nothing Then
                    Dim Reply = Await New GenreProxy(UseMaster, False).GenreLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Genre Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.GenreLK = New List(Of LKGenreViewModel)

                        For Each model In Reply.ModelList
                            Me.GenreLK.Add(New LKGenreViewModel With {.LKGenreModel = model})
                        Next

                        RaisePropertyChanged("GenreLK")
                    End If
                End If
            ' Subject lookup; RaisePropertyChanged below uses the literal name "SubjectLK", which
            ' must match the property name exactly for bindings to refresh.
            Case VMDebtorListLookupEnum.Subject
                If Me.SubjectLK Is Nothing Then
                    Dim Reply = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Subject Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.SubjectLK = New List(Of LKSubjectViewModel)

                        For Each model In Reply.ModelList
                            Me.SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = model})
                        Next

                        RaisePropertyChanged("SubjectLK")
                    End If
                End If
            ' Ledger codes are cached in LedgerCodeLK; as in every branch, a failed reply leaves
            ' the property Nothing so it stays retryable.
            Case VMDebtorListLookupEnum.LedgerCode
                If Me.LedgerCodeLK Is Nothing Then
                    Dim Reply = Await New LedgerCodeProxy(UseMaster, False).LedgerCodeLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading LedgerCode Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)

                        For Each model In Reply.ModelList
                            Me.LedgerCodeLK.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = model})
                        Next

                        RaisePropertyChanged("LedgerCodeLK")
                    End If
                End If
            ' VAT code lookup follows the identical fetch, wrap and notify order.
            Case VMDebtorListLookupEnum.VATCode
                If Me.VATCodeLK Is Nothing Then
                    Dim Reply = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading VATCode Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.VATCodeLK = New List(Of LKVATCodeViewModel)

                        For Each model In Reply.ModelList
                            Me.VATCodeLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = model})
                        Next

                        RaisePropertyChanged("VATCodeLK")
                    End If
                End If
            ' Service types use ServiceTypeProxy; a successful reply with no models still marks
            ' this lookup as loaded.
            Case VMDebtorListLookupEnum.ServiceType
                If Me.ServiceTypeLK Is Nothing Then
                    Dim Reply = Await New ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ServiceType Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)

                        For Each model In Reply.ModelList
                            Me.ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = model})
                        Next

                        RaisePropertyChanged("ServiceTypeLK")
                    End If
                End If
            ' Ethnic group lookup uses the same lazy load, cached in EthnicGroupLK after the first
            ' successful reply.
            Case VMDebtorListLookupEnum.EthnicGroup
                If Me.EthnicGroupLK Is Nothing Then
                    Dim Reply = Await New EthnicGroupProxy(UseMaster, False).EthnicGroupLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading EthnicGroup Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.EthnicGroupLK = New List(Of LKEthnicGroupViewModel)

                        For Each model In Reply.ModelList
                            Me.EthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = model})
                        Next

                        RaisePropertyChanged("EthnicGroupLK")
                    End If
                End If
            ' Bursary is the last enum value handled here.
            Case VMDebtorListLookupEnum.Bursary
                If Me.BursaryLK Is Nothing Then
                    Dim Reply = Await New BursaryProxy(UseMaster, False).BursaryLookupAsync("")
                    If Not Reply.Success Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Bursary Lookup", Reply.ErrorContext.ToString, True)
                    Else
                        Me.BursaryLK = New List(Of LKBursaryViewModel)

                        For Each model In Reply.ModelList
                            Me.BursaryLK.Add(New LKBursaryViewModel With {.LKBursaryModel = model})
                        Next

                        ' As in the other branches, the notification string matches the property
                        ' just filled, so only bindings to BursaryLK are refreshed.
                        RaisePropertyChanged("BursaryLK")
                    End If
                End If
        End Select
    End Function

End Class
