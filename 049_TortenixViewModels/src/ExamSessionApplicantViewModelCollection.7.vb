' Loads and drives exam session applicants for an activity list: a lazily fetched contact tag
' lookup, a command dispatcher for the pupil activity screens, and a loader that fills the
' collection from a single applicant ID. LoadApplicantsByIDAsync stores the FinanceManager,
' replaces vmList, and fills the leave reason and exam session lookups.
' ProcessActivityCommandAsync depends on that FinanceManager and on CurrentListViewModel for its
' withdrawal and finance paths, so the collection has to be loaded and an item selected before
' those commands run. Each server failure is reported through DisplayErrorMessage.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

Partial Public Class ExamSessionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection


    ''' <summary>
    ''' Only the ContactTag value does anything; any other enum value returns without work. The
    ''' lookup is fetched only while ContactTagLK is Nothing, so repeat calls are cheap, and after a
    ''' failed load it stays Nothing, so the next call tries again.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmExamSessionApplicantListLookupEnum) As Task
        Dim CurrentLookupEnum As vmExamSessionApplicantListLookupEnum

        CurrentLookupEnum = ListLookup

        Select Case CurrentLookupEnum
            Case vmExamSessionApplicantListLookupEnum.ContactTag
                If Me.ContactTagLK Is Nothing Then
                    Dim obj As New ContactTagProxy
                    Dim response As ServerLKModelListReplyContext(Of LKContactTagModel)

                    response = Await obj.ContactTagLookupAsync("", False)

                    If Not response.Success Then
                        DisplayErrorMessage("Error Loading ContactTag Lookup", response.ErrorContext.ToString)
                    Else
                        Me.ContactTagLK = New List(Of LKContactTagViewModel)
                        For Each item As LKContactTagModel In response.ModelList
                            Dim lvm As New LKContactTagViewModel
                            lvm.LKContactTagModel = item
                            Me.ContactTagLK.Add(lvm)
                        Next
                        ' Raised only after the list is fully populated, so bound controls refresh
                        ' once with every tag present.
                        RaisePropertyChanged("ContactTagLK")
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Every named command returns True, even when withdrawal preparation fails or is refused. Only
    ''' unrecognised commands pass through to FinanceManager.ProcessCommand and return its result.
    ''' </summary>
    Public Async Function ProcessActivityCommandAsync(Param As String, LKServiceTypeModel As LKServiceTypeModel, ExamSessionDsc As String) As Task(Of Boolean)
        Dim CurrentCommand As String
        Dim response As ServerReplyContext
        Dim PostTransactionViewModel As PostTransactionViewModel

        CurrentCommand = Param

        Select Case CurrentCommand
            Case "EditPupil"
                Await Me.CurrentExamSessionApplicantViewModel.LoadExamSessionApplicantAsync

                Me.PupilActivityViewMode = PupilActivityViewModeEnum.EditPupil
                Return True

            Case "ViewPupil"
                Me.PupilActivityViewMode = PupilActivityViewModeEnum.Summary
                Return True


            Case "Withdrawal"

                ' Guards the AvailableLeaveReasonLK(0) read further down, which would throw on an
                ' empty list. The user gets a message, and the command still counts as handled.
                If Me.AvailableLeaveReasonLK.Count = 0 Then
                    DisplayMessage("Withdrawal", "In order to Withdrawal a person you must first set up at least one Leave Reason")
                    Return True
                End If
                ' If preparation fails, this method shows nothing and still returns True.
                response = Await Me.FinanceManager.PrepareForFinancialTransaction(Me.CurrentListViewModel)

                If response.Success Then
                    PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Withdraw Delegate from Exam Session", Me.CurrentListViewModel.ActivityDsc, Me.CurrentListViewModel.FirstName, Me.CurrentListViewModel.LastName)
                    PostTransactionViewModel.LeaveRequestDate = Me.CurrentListViewModel.ActivityLeaveRequestDate
                    PostTransactionViewModel.LeaveRequestInfo = Me.CurrentListViewModel.ActivityLeaveRequestInfo
                    PostTransactionViewModel.LKServiceTypeModel = LKServiceTypeModel
                    PostTransactionViewModel.AvailableLeaveReasonLK = Me.AvailableLeaveReasonLK
                    PostTransactionViewModel.PupilActivityViewModel = Me.CurrentListViewModel
                    ' Starts the withdrawal on the first available leave reason as its default.
                    PostTransactionViewModel.LeaveReasonLK = Me.AvailableLeaveReasonLK(0)
                    ' When the applicant has no invoice collection, DLInvoiceViewModel is left
                    ' unset rather than failing.
                    If Me.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
                        PostTransactionViewModel.DLInvoiceViewModel = Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel
                    End If
                    Await Me.FinanceManager.PrepareWithdrawalDelegateAsync(PostTransactionViewModel)
                End If

                Return True

            Case "AddPupil"
                Me.PupilActivityViewMode = PupilActivityViewModeEnum.AddPupil
                Return True

            Case "SavePupil"
                Me.PupilActivityViewMode = PupilActivityViewModeEnum.Summary
                Return True

            Case Else


                Dim ContactName As String

                ContactName = ""

                ' For an individual debtor, the name is built from its parts: Title "Mr",
                ' FirstName "Ann", LastName "Lee" gives "Mr Ann Lee". An empty title still leaves
                ' a leading space, giving " Ann Lee".
                If Me.CurrentListViewModel.ActivityDebtor_Individual Then
                    ContactName = Me.CurrentListViewModel.ActivityDebtor_Title & " " & Me.CurrentListViewModel.ActivityDebtor_FirstName & " " & Me.CurrentListViewModel.ActivityDebtor_LastName
                Else
                    ContactName = Me.CurrentListViewModel.ActivityDebtor_ContactName
                End If

                ' The invoice collection is passed as it stands and can be Nothing here.
                Return Await Me.FinanceManager.ProcessCommand(Param, Me.ParentRecordCardViewModel, Me.CurrentListViewModel,
                                                                  Me.CurrentListViewModel.DLInvoiceViewModelCollection, "Exam Session", ExamSessionDsc,
                                                                  ContactName, Me.CurrentListViewModel.ActivityDebtor_Email, LKServiceTypeModel)

        End Select
    End Function

    ''' <summary>
    ''' FinanceManager is stored before anything else, so later command processing has it even when
    ''' this load fails.
    ''' </summary>
    Public Async Function LoadApplicantsByIDAsync(ExamSessionApplicant As Guid,
                                                  FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

        Dim obj As ExamSessionApplicantProxy
        Dim rly As ServerLKModelReplyContext(Of LKExamSessionApplicantModel)
        Dim lkmodel As LKExamSessionApplicantModel
        Dim vmodel As ExamSessionApplicantViewModel
        Dim lkvmodel As LKExamSessionApplicantViewModel
        Dim pupilsummary As ExamSessionApplicantViewModel
        Dim GoToPage As ServerReplyContext

        Me.FinanceManager = FinanceManager

        obj = New ExamSessionApplicantProxy
        rly = Await obj.ExamSessionApplicantLookupItemAsync(ExamSessionApplicant, False)

        ' vmList is replaced before the reply is checked, so a failed lookup leaves an empty list
        ' rather than stale rows.
        Me.vmList = New ObjectModel.ObservableCollection(Of IPupilActivityViewModel)

        If rly.Success Then
            lkmodel = rly.Model

            vmodel = New ExamSessionApplicantViewModel(Me, True)

            lkvmodel = New LKExamSessionApplicantViewModel
            lkvmodel.LKExamSessionApplicantModel = lkmodel

            vmodel.LKViewModel = lkvmodel

            pupilsummary = vmodel
            GoToPage = Await pupilsummary.GetItem(0)
            If Not GoToPage.Success Then
                DisplayErrorMessage("Error Loading Applicant", GoToPage.ErrorContext.ToString)
                ' Returns early, so neither lookup list is refreshed and no selection is made.
                Return GoToPage
            End If

            'now we have to load the other list vairables from LK records
            'LeaveReasonLK
            Dim LeaveReasonProxy As New LeaveReasonProxy
            Dim LeaveReasonReply As ServerLKModelListReplyContext(Of LKLeaveReasonModel)
            LeaveReasonReply = Await LeaveReasonProxy.LeaveReasonLookupAsync("", False)
            If Not LeaveReasonReply.Success Then
                DisplayErrorMessage("Error Loading Leave Reason Lookup", LeaveReasonReply.ErrorContext.ToString)
                ' A failure here leaves ExamSessionLK unchanged from any earlier load.
                Return LeaveReasonReply.ToServerReplyContext
            Else
                Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                For Each item As LKLeaveReasonModel In LeaveReasonReply.ModelList
                    Dim lvm As New LKLeaveReasonViewModel
                    lvm.LKLeaveReasonModel = item
                    Me.LeaveReasonLK.Add(lvm)
                Next
            End If


            Dim ExamSessionProxy As New ExamSessionProxy
            Dim ExamSessionReply As ServerLKModelReplyContext(Of LKExamSessionModel)
            ' Keyed by the applicant's own ExamSession, so ExamSessionLK ends up holding exactly
            ' that one session.
            ExamSessionReply = Await ExamSessionProxy.ExamSessionLookupItemAsync(lkmodel.ExamSession, False)
            If Not ExamSessionReply.Success Then
                DisplayErrorMessage("Error Loading ExamSession Lookup", ExamSessionReply.ErrorContext.ToString)
                Return ExamSessionReply.ToServerReplyContext
            Else
                Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
                Me.ExamSessionLK.Add(New LKExamSessionViewModel With {.LKExamSessionModel = ExamSessionReply.Model})
            End If
            ' Reached only when the applicant and both lookups loaded successfully.
            RaisePropertyChanged("vmFilteredList")
            SetSelected(-1, True)
        End If

        ' Returns the applicant lookup reply in both outcomes. Failures from later steps have
        ' already returned their own replies above.
        Return rly

    End Function

End Class
