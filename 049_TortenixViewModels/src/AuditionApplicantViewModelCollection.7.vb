' Loads a contact-tag lookup list on demand and routes string commands from the audition applicant
' screens. LoadListLookups fills ContactTagLK once from ContactTagProxy and raises a property
' change so bound views pick up the new list. ProcessActivityCommandAsync either switches
' PupilActivityViewMode, prepares a withdrawal through FinanceManager, or hands any other command
' to FinanceManager.ProcessCommand. Both methods act on the shared CurrentListViewModel and
' CurrentAuditionApplicantViewModel, so a current applicant must be selected before commands are
' run.
#Region "Imports "
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy.Contact
Imports Tortenix.DataProxy
Imports Tortenix.Core.DataProxy
Imports Tortenix.Models.Service
Imports Tortenix.Models.Finance
Imports Tortenix.Models.Activity

#End Region

Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region "Methods "

#Region "Load "

    ''' <summary>
    ''' Only the ContactTag value is handled; any other enum value returns without doing anything.
    ''' The list is fetched once and reused while ContactTagLK is set; after a failed fetch it stays
    ''' Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmAuditionApplicantListLookupEnum) As Task

        Select Case ListLookup

            Case vmAuditionApplicantListLookupEnum.ContactTag
                If ContactTagLK Is Nothing Then

                    Dim ContactTagProxy As New ContactTagProxy
                    Dim Reply = Await ContactTagProxy.ContactTagLookupAsync("", False)
                    If Not Reply.Success Then
                        DisplayErrorMessage("Error Loading ContactTag Lookup", Reply.ErrorContext.ToString)
                    Else
                        ' Each returned model is wrapped in a view model, and the change
                        ' notification is raised only after the list is fully built, so listeners
                        ' never see a partly filled list.
                        ContactTagLK = New List(Of LKContactTagViewModel)
                        For Each Model In Reply.ModelList
                            Dim Item As New LKContactTagViewModel
                            Item.LKContactTagModel = Model
                            ContactTagLK.Add(Item)
                        Next
                        'Let any listeners know any we have a new ContactTagLK avaliable
                        RaisePropertyChanged(NameOf(ContactTagLK))
                    End If
                End If

        End Select


    End Function


#End Region

#End Region

#Region "Service Commands "


    ''' <summary>
    ''' Every named command returns True regardless of outcome, including a Withdrawal whose finance
    ''' preparation fails; only commands passed on to FinanceManager return a real success value.
    ''' </summary>
    Public Async Function ProcessActivityCommandAsync(Param As String,
                                                      LKServiceTypeModel As LKServiceTypeModel,
                                                      AuditionDsc As String) As Task(Of Boolean)

        Select Case Param

            ' The applicant's details are loaded before the mode changes, so the edit view opens
            ' with data in place.
            Case "EditPupil"
                Await CurrentAuditionApplicantViewModel.LoadAuditionApplicantAsync()
                PupilActivityViewMode = PupilActivityViewModeEnum.EditPupil
                Return True

            Case "ViewPupil"
                PupilActivityViewMode = PupilActivityViewModeEnum.Summary
                Return True

            Case "Withdrawal"

                ' At least one leave reason is required because Item(0) below becomes the default
                ' reason; without this check that call would fail on an empty list.
                If AvailableLeaveReasonLK.Count = 0 Then
                    DisplayMessage("Withdrawal", "In order to Withdrawal a person you must first set up at least one Leave Reason")
                    Return True
                End If

                ' If preparation does not succeed, no withdrawal is set up and the method still
                ' returns True.
                Dim srcFinance = Await FinanceManager.PrepareForFinancialTransaction(CurrentListViewModel)
                If srcFinance.Success Then

                    'Prepare Transaction for Leave
                    Dim FinanceTransaction = New PostTransactionViewModel(ParentContainerViewModel,
                                                                               "Withdraw Applicant from Audition",
                                                                               CurrentAuditionApplicantViewModel.ActivityDsc,
                                                                               CurrentListViewModel.FirstName,
                                                                               CurrentListViewModel.LastName) With {
                        .LeaveRequestDate = CurrentListViewModel.ActivityLeaveRequestDate,
                        .LeaveRequestInfo = CurrentListViewModel.ActivityLeaveRequestInfo,
                        .LKServiceTypeModel = LKServiceTypeModel,
                        .AvailableLeaveReasonLK = AvailableLeaveReasonLK,
                        .PupilActivityViewModel = CurrentListViewModel,
                        .LeaveReasonLK = AvailableLeaveReasonLK.Item(0)
                    }

                    ' The current invoice is attached only when an invoice collection exists;
                    ' otherwise DLInvoiceViewModel stays unset on the transaction.
                    If CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing Then
                        FinanceTransaction.DLInvoiceViewModel =
                            CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel
                    End If

                    'THE LEAVE TRANSACTION IS APPLIED WHEN EDUCATION IS ULTIMATELY SAVED
                    Await FinanceManager.PrepareWithdrawalDelegateAsync(FinanceTransaction)
                End If

                Return True

            Case "TransferToStudy"
                PupilActivityViewMode = PupilActivityViewModeEnum.TransferToStudy
                Return True

            Case "TransferToGroup"
                PupilActivityViewMode = PupilActivityViewModeEnum.TransferToGroup
                Return True

            Case "Summary"
                PupilActivityViewMode = PupilActivityViewModeEnum.Summary
                Return True

            Case "AddPupil"
                PupilActivityViewMode = PupilActivityViewModeEnum.AddPupil
                Return True

            ' Only the view mode changes here; no saving is done in this method.
            Case "SavePupil"
                PupilActivityViewMode = PupilActivityViewModeEnum.Summary
                Return True

            Case Else
                ' Any command not named above is treated as a finance command, so an unrecognised
                ' string reaches FinanceManager rather than being rejected.
                Dim ContactName As String = ""
                ' For an individual debtor the name is built from its parts, for example title
                ' "Ms", first "Ann", last "Lee" gives "Ms Ann Lee"; an empty title leaves a
                ' leading space. Other debtors use the single contact name.
                If CurrentListViewModel.ActivityDebtor_Individual Then
                    ContactName = CurrentListViewModel.ActivityDebtor_Title & " " & CurrentListViewModel.ActivityDebtor_FirstName & " " & CurrentListViewModel.ActivityDebtor_LastName
                Else
                    ContactName = CurrentListViewModel.ActivityDebtor_ContactName
                End If

                ' The literal "Audition" and AuditionDsc are passed along with the debtor's name
                ' and email, and the result is returned as this method's result.
                Dim FinanceSuccess = Await FinanceManager.ProcessCommand(Param,
                                                            ParentRecordCardViewModel,
                                                            CurrentListViewModel,
                                                            CurrentListViewModel.DLInvoiceViewModelCollection,
                                                            "Audition",
                                                            AuditionDsc,
                                                            ContactName,
                                                            CurrentListViewModel.ActivityDebtor_Email,
                                                            LKServiceTypeModel)

                Return FinanceSuccess

        End Select


    End Function


#End Region

End Class
