' Fills this collection's lookup lists once by asking ten data proxies, one after another, for
' their lookup models and wrapping each model in its matching LK view model. Each proxy reply
' feeds one list property, from ExamSessionLK through SubjectLK. A failed reply sets that property
' to an empty list instead. After each list is set, change notifications go out for its
' Available...LK property and for the display-name properties raised with it. The LookupsLoaded
' flag makes later calls return without loading again, and nothing is fetched when
' IsDependancyViewModel is set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ExamSessionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region " LookupLists "

  ''' <summary>
  ''' Always returns True, whether the lists were loaded, the load was skipped, or server replies
  ''' failed, so the result cannot tell these cases apart.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    If Not Me.LookupsLoaded Then
      ' The flag is set before the first Await, so a second call that arrives while the requests
      ' are still pending, or any later call, returns at once instead of starting another round of
      ' requests.
      Me.LookupsLoaded = True
      ' A dependency view model sets the flag but fetches nothing, so its lookup lists keep
      ' whatever values they held before this call.
      If Not Me.IsDependancyViewModel Then
        ' Each proxy is created for a single request inside its With block. The ten requests run
        ' in sequence, and each is awaited before the next starts.
        With New Tortenix.DataProxy.ExamSessionProxy
          ' Every lookup in this method is called with the same two arguments, an empty string and
          ' False.
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKExamSessionModel) = Await .ExamSessionLookupAsync("", False)
          Dim lklist As New List(Of LKExamSessionViewModel)
          ' ModelList is read only when the reply reports success.
          If strlkReply.Success Then
            ' Models are wrapped in the order the reply lists them, so a reply holding three
            ' models yields a three-item list in the same order.
            For Each idm As Tortenix.Models.LKExamSessionModel In strlkReply.ModelList
              Dim addItem As New LKExamSessionViewModel
              addItem.LKExamSessionModel = idm
              lklist.Add(addItem)
            Next

            ' The list is built in a local variable and assigned whole, so the property never
            ' holds a partly filled list.
            Me.ExamSessionLK = lklist
          Else
            ' On a failed reply the property gets a new empty list rather than keeping its
            ' previous contents, so a failed lookup offers no choices.
            Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
          End If
          ' These notifications come after the assignment, so any binding that re-reads the list
          ' or a display name on the event gets the new values.
          RaisePropertyChanged("AvailableExamSessionLK")
          RaisePropertyChanged("ExamSession_DisplayName")
          RaisePropertyChanged("ExamSession_DisplayName")
        End With
        ' The discount-code block repeats the same steps: build, assign or fall back to an empty
        ' list, then notify.
        With New Tortenix.DataProxy.DiscountCodeProxy
          Dim ftlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKDiscountCodeModel) = Await .DiscountCodeLookupAsync("", False)
          Dim lklist As New List(Of LKDiscountCodeViewModel)
          If ftlkReply.Success Then
            For Each idm As Tortenix.Models.LKDiscountCodeModel In ftlkReply.ModelList
              Dim addItem As New LKDiscountCodeViewModel
              addItem.LKDiscountCodeModel = idm
              lklist.Add(addItem)
            Next

            Me.DiscountCodeLK = lklist
          Else
            Me.DiscountCodeLK = New List(Of LKDiscountCodeViewModel)
          End If
          RaisePropertyChanged("AvailableDiscountCodeLK")
          RaisePropertyChanged("DiscountCode_DisplayName")
          RaisePropertyChanged("DiscountCodeID_DisplayName")
        End With
        ' Three display names, Bursary_DisplayName, Bursary1_DisplayName and Bursary2_DisplayName,
        ' are all raised once BursaryLK is replaced.
        With New Tortenix.DataProxy.BursaryProxy
          Dim ftlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKBursaryModel) = Await .BursaryLookupAsync("", False)
          Dim lklist As New List(Of LKBursaryViewModel)
          If ftlkReply.Success Then
            For Each idm As Tortenix.Models.LKBursaryModel In ftlkReply.ModelList
              Dim addItem As New LKBursaryViewModel
              addItem.LKBursaryModel = idm
              lklist.Add(addItem)
            Next

            Me.BursaryLK = lklist
          Else
            Me.BursaryLK = New List(Of LKBursaryViewModel)
          End If
          RaisePropertyChanged("AvailableBursaryLK")
          RaisePropertyChanged("Bursary_DisplayName")
          RaisePropertyChanged("Bursary1_DisplayName")
          RaisePropertyChanged("Bursary2_DisplayName")
        End With
        ' VAT codes follow the same build, assign and notify steps as the blocks above.
        With New Tortenix.DataProxy.VATCodeProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKVATCodeModel) = Await .VATCodeLookupAsync("", False)
          Dim lklist As New List(Of LKVATCodeViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKVATCodeModel In strlkReply.ModelList
              Dim addItem As New LKVATCodeViewModel
              addItem.LKVATCodeModel = idm
              lklist.Add(addItem)
            Next

            Me.VATCodeLK = lklist
          Else
            Me.VATCodeLK = New List(Of LKVATCodeViewModel)
          End If
          RaisePropertyChanged("AvailableVATCodeLK")
          RaisePropertyChanged("VATCode_DisplayName")
          RaisePropertyChanged("VATCode_DisplayName")
        End With
        With New Tortenix.DataProxy.InterestSourceProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKInterestSourceModel) = Await .InterestSourceLookupAsync("", False)
          Dim lklist As New List(Of LKInterestSourceViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKInterestSourceModel In strlkReply.ModelList
              Dim addItem As New LKInterestSourceViewModel
              addItem.LKInterestSourceModel = idm
              lklist.Add(addItem)
            Next

            Me.InterestSourceLK = lklist
          Else
            Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
          End If
          RaisePropertyChanged("AvailableInterestSourceLK")
          RaisePropertyChanged("InterestSource_DisplayName")
          RaisePropertyChanged("InterestSource_DisplayName")
        End With
        ' Both TortenixForm_DisplayName and AdditionalInformationForm_DisplayName are raised after
        ' TortenixFormLK is replaced.
        With New Tortenix.DataProxy.TortenixFormProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKTortenixFormModel) = Await .TortenixFormLookupAsync("", False)
          Dim lklist As New List(Of LKTortenixFormViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKTortenixFormModel In strlkReply.ModelList
              Dim addItem As New LKTortenixFormViewModel
              addItem.LKTortenixFormModel = idm
              lklist.Add(addItem)
            Next

            Me.TortenixFormLK = lklist
          Else
            Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
          End If
          RaisePropertyChanged("AvailableTortenixFormLK")
          RaisePropertyChanged("TortenixForm_DisplayName")
          RaisePropertyChanged("AdditionalInformationForm_DisplayName")
        End With
        With New Tortenix.DataProxy.LeaveReasonProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKLeaveReasonModel) = Await .LeaveReasonLookupAsync("", False)
          Dim lklist As New List(Of LKLeaveReasonViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKLeaveReasonModel In strlkReply.ModelList
              Dim addItem As New LKLeaveReasonViewModel
              addItem.LKLeaveReasonModel = idm
              lklist.Add(addItem)
            Next

            Me.LeaveReasonLK = lklist
          Else
            Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
          End If
          RaisePropertyChanged("AvailableLeaveReasonLK")
          RaisePropertyChanged("LeaveReason_DisplayName")
          RaisePropertyChanged("LeaveReason_DisplayName")
        End With
        ' ExamCentre_DisplayName is raised together with ExamBoardCentre_DisplayName once
        ' ExamBoardCentreLK is replaced.
        With New Tortenix.DataProxy.ExamBoardCentreProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKExamBoardCentreModel) = Await .ExamBoardCentreLookupAsync("", False)
          Dim lklist As New List(Of LKExamBoardCentreViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKExamBoardCentreModel In strlkReply.ModelList
              Dim addItem As New LKExamBoardCentreViewModel
              addItem.LKExamBoardCentreModel = idm
              lklist.Add(addItem)
            Next

            Me.ExamBoardCentreLK = lklist
          Else
            Me.ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
          End If
          RaisePropertyChanged("AvailableExamBoardCentreLK")
          RaisePropertyChanged("ExamBoardCentre_DisplayName")
          RaisePropertyChanged("ExamCentre_DisplayName")
        End With
        With New Tortenix.DataProxy.ExamBoardGradeProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKExamBoardGradeModel) = Await .ExamBoardGradeLookupAsync("", False)
          Dim lklist As New List(Of LKExamBoardGradeViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKExamBoardGradeModel In strlkReply.ModelList
              Dim addItem As New LKExamBoardGradeViewModel
              addItem.LKExamBoardGradeModel = idm
              lklist.Add(addItem)
            Next

            Me.ExamBoardGradeLK = lklist
          Else
            Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
          End If
          RaisePropertyChanged("AvailableExamBoardGradeLK")
          RaisePropertyChanged("ExamBoardGrade_DisplayName")
          RaisePropertyChanged("ExamBoardGrade_DisplayName")
        End With
        ' Subject is the last lookup. Once its notifications are raised, each of the ten lists
        ' holds either the reply's wrapped models or an empty list.
        With New Tortenix.DataProxy.SubjectProxy
          Dim strlkReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKSubjectModel) = Await .SubjectLookupAsync("", False)
          Dim lklist As New List(Of LKSubjectViewModel)
          If strlkReply.Success Then
            For Each idm As Tortenix.Models.LKSubjectModel In strlkReply.ModelList
              Dim addItem As New LKSubjectViewModel
              addItem.LKSubjectModel = idm
              lklist.Add(addItem)
            Next

            Me.SubjectLK = lklist
          Else
            Me.SubjectLK = New List(Of LKSubjectViewModel)
          End If
          RaisePropertyChanged("AvailableSubjectLK")
          RaisePropertyChanged("Subject_DisplayName")
          RaisePropertyChanged("Subject_DisplayName")
        End With
      End If

    End If

    ' Reached on every path, including the early exit when lookups were already loaded.
    Return True

  End Function


#End Region

End Class
