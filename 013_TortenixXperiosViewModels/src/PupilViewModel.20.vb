' Fills the pupil view model's lookup lists on demand, one list per call, chosen by a
' VMPupilListLookupEnum value. Each branch follows the same path. If its list property is still
' Nothing, it builds a data proxy with the view model's UseMaster flag and awaits the proxy's
' lookup method. It then wraps each returned model in the matching LK view model and raises a
' property-changed notification so bound views pick up the list. A failed result shows an error
' message and leaves the list Nothing, so a later call for the same lookup tries again.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

#Region "Load List Lookups"

    ''' <summary>
    ''' The ten If blocks are separate but test different enum values, so at most one block runs per
    ''' call, and a value matching none of them ends the call with no effect. For example, calling
    ''' with Subject and then with ExamBoard loads two lists with two awaited proxy calls.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMPupilListLookupEnum) As Task

        ' Leave Reason
        If ListLookup = VMPupilListLookupEnum.LeaveReason AndAlso Me.LeaveReasonLK Is Nothing Then
            ' The Nothing test runs before the await, so it blocks reloading only once an earlier
            ' load has finished and assigned the list. Two calls overlapping on the same lookup
            ' would each fetch, and the later assignment replaces the earlier list.
            Dim LKRes = Await New LeaveReasonProxy(Me.UseMaster, False).LeaveReasonLookupAsync("")
            ' On failure the ErrorContext text is passed to the error message and no list is
            ' assigned, which keeps the Nothing guard open for a retry.
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                ' The list is created only on success, so a list still Nothing after this method
                ' means it was never requested or its last load failed.
                Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                For Each Item As LKLeaveReasonModel In LKRes.ModelList
                    ' Each model is wrapped by setting the view model's model property in an
                    ' object initializer, and the items keep the order of ModelList as the proxy
                    ' returned it.
                    Me.LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = Item})
                Next
                ' The notification comes after the loop, once every item is in place. The property
                ' name is a string literal, so renaming the property without changing this text
                ' would leave bindings unaware of the new list.
                Me.RaisePropertyChanged("LeaveReasonLK")
            End If
        End If

        ' Discount Code
        If ListLookup = VMPupilListLookupEnum.DiscountCode AndAlso Me.DiscountCodeLK Is Nothing Then
            ' Same load-once, wrap-each-model, then-notify pattern as the leave reason block.
            Dim LKRes = Await New DiscountCodeProxy(Me.UseMaster, False).DiscountCodeLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading DiscountCode Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
                For Each Item As LKDiscountCodeModel In LKRes.ModelList
                    Me.DiscountCodeLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = Item})
                Next
                Me.RaisePropertyChanged("DiscountCodeLK")
            End If
        End If

        ' Learning Duration
        If ListLookup = VMPupilListLookupEnum.LearningDuration AndAlso Me.LearningDurationLK Is Nothing Then
            Dim LKRes = Await New LearningDurationProxy(Me.UseMaster, False).LearningDurationLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading LearningDuration Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
                For Each Item As LKLearningDurationModel In LKRes.ModelList
                    Me.LearningDurationLK.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = Item})
                Next
                Me.RaisePropertyChanged("LearningDurationLK")
            End If
        End If

        ' Genre
        If ListLookup = VMPupilListLookupEnum.Genre AndAlso Me.GenreLK Is Nothing Then
            Dim LKRes = Await New GenreProxy(Me.UseMaster, False).GenreLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading Genre Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.GenreLK = New List(Of LKGenreViewModel)
                For Each Item As LKGenreModel In LKRes.ModelList
                    Me.GenreLK.Add(New LKGenreViewModel With {.LKGenreModel = Item})
                Next
                Me.RaisePropertyChanged("GenreLK")
            End If
        End If

        ' Subject
        If ListLookup = VMPupilListLookupEnum.Subject AndAlso Me.SubjectLK Is Nothing Then
            Dim LKRes = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading Subject Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.SubjectLK = New List(Of LKSubjectViewModel)
                For Each Item As LKSubjectModel In LKRes.ModelList
                    Me.SubjectLK.Add(New LKSubjectViewModel With {.LKSubjectModel = Item})
                Next
                Me.RaisePropertyChanged("SubjectLK")
            End If
        End If

        ' VAT Code
        If ListLookup = VMPupilListLookupEnum.VATCode AndAlso Me.VATCodeLK Is Nothing Then
            Dim LKRes = Await New VATCodeProxy(Me.UseMaster, False).VATCodeLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading VATCode Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.VATCodeLK = New List(Of LKVATCodeViewModel)
                For Each Item As LKVATCodeModel In LKRes.ModelList
                    Me.VATCodeLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = Item})
                Next
                Me.RaisePropertyChanged("VATCodeLK")
            End If
        End If

        ' Ledger Code
        If ListLookup = VMPupilListLookupEnum.LedgerCode AndAlso Me.LedgerCodeLK Is Nothing Then
            Dim LKRes = Await New LedgerCodeProxy(Me.UseMaster, False).LedgerCodeLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading LedgerCode Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                For Each Item As LKLedgerCodeModel In LKRes.ModelList
                    Me.LedgerCodeLK.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = Item})
                Next
                Me.RaisePropertyChanged("LedgerCodeLK")
            End If
        End If

        ' ServiceType
        If ListLookup = VMPupilListLookupEnum.ServiceType AndAlso Me.ServiceTypeLK Is Nothing Then
            Dim LKRes = Await New ServiceTypeProxy(Me.UseMaster, False).ServiceTypeLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading ServiceType Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
                For Each Item As LKServiceTypeModel In LKRes.ModelList
                    Me.ServiceTypeLK.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = Item})
                Next
                Me.RaisePropertyChanged("ServiceTypeLK")
            End If
        End If

        ' Bursary
        If ListLookup = VMPupilListLookupEnum.Bursary AndAlso Me.BursaryLK Is Nothing Then
            ' Named VMRes here, but it is read through the same Success, ErrorContext and
            ' ModelList members as LKRes in the other blocks.
            Dim VMRes = Await New BursaryProxy(Me.UseMaster, False).BursaryLookupAsync("")
            If Not VMRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading Bursary Lookup", VMRes.ErrorContext.ToString(), True)
            Else
                Me.BursaryLK = New List(Of LKBursaryViewModel)
                For Each Item As LKBursaryModel In VMRes.ModelList
                    Me.BursaryLK.Add(New LKBursaryViewModel With {.LKBursaryModel = Item})
                Next
                Me.RaisePropertyChanged("BursaryLK")
            End If
        End If

        ' ExamBoard
        If ListLookup = VMPupilListLookupEnum.ExamBoard AndAlso Me.ExamBoardLK Is Nothing Then
            Dim LKRes = Await New ExamBoardProxy(Me.UseMaster, False).ExamBoardLookupAsync("")
            If Not LKRes.Success Then
                BaseViewModel.DisplayErrorMessage("Error Loading ExamBoard Lookup", LKRes.ErrorContext.ToString(), True)
            Else
                Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
                For Each Item As LKExamBoardModel In LKRes.ModelList
                    Me.ExamBoardLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = Item})
                Next
                ' After this last block the function returns with at most one list newly assigned
                ' and notified.
                Me.RaisePropertyChanged("ExamBoardLK")
            End If
        End If

    End Function

#End Region

End Class
