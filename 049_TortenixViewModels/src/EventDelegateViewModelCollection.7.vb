' Handles commands for the delegates of an event and loads delegate data through proxies.
' ProcessActivityCommandAsync switches the view mode, starts a withdrawal, re-invites, or passes
' any other command to FinanceManager. The two loaders reset vmList, query the proxies, build
' lookup lists, raise a change for vmFilteredList and call SetSelected(-1, True). FinanceManager
' is shared state: LoadDelegatesByEventAsync takes it from the caller and LoadDelegatesByID
' creates it. The withdrawal and default command paths rely on it having been set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Models
Imports Tortenix.DataProxy

Imports Zendevio.ViewModels

Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class EventDelegateViewModelCollection
	Inherits PupilActivityViewModelCollection


	''' <summary>
	''' Every named command returns True, even when a withdrawal is refused or its finance
	''' preparation fails. Only the Case Else path returns a computed result, taken from
	''' FinanceManager.ProcessCommand.
	''' </summary>
	Public Async Function ProcessActivityCommandAsync(ByVal Param As String, ByVal LKServiceTypeModel As Tortenix.Models.LKServiceTypeModel, ByVal EventDsc As String) As Task(Of Boolean)
		Select Case Param
			Case "EditPupil"
				' The delegate is loaded before the mode switches to EditPupil, so the edit view
				' opens on loaded data.
				Await Me.CurrentEventMemberViewModel.LoadEventDelegateAsync()
				Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.EditPupil
				Return True
			Case "ViewPupil"
				Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
				Return True
			Case "Withdrawal"
				' This guard is needed because the withdrawal later preselects Item(0) of this
				' list, and an empty list would throw there.
				If (Me.AvailableLeaveReasonLK.Count = 0) Then
					BaseViewModel.DisplayMessage("Withdrawal", "In order to Withdrawal a person you must first set up at least one Leave Reason")
					Return True
				End If

				' The withdrawal view is built only when preparation succeeds. On failure nothing
				' is shown here and True is still returned.
				Dim objServerReplyContext As Tortenix.Xperios.Core.ServerReplyContext = Await Me.FinanceManager.PrepareForFinancialTransaction(Me.CurrentListViewModel)

				If (objServerReplyContext.Success) Then

					' The title, activity description and names come from the currently selected
					' list item.
					Dim vmPostTransaction As PostTransactionViewModel = New PostTransactionViewModel(Me.ParentContainerViewModel, "Withdraw Delegate from Event", Me.CurrentListViewModel.ActivityDsc, Me.CurrentListViewModel.FirstName, Me.CurrentListViewModel.LastName)
					vmPostTransaction.LeaveRequestDate = Me.CurrentListViewModel.ActivityLeaveRequestDate
					vmPostTransaction.LeaveRequestInfo = Me.CurrentListViewModel.ActivityLeaveRequestInfo
					vmPostTransaction.LKServiceTypeModel = LKServiceTypeModel

					vmPostTransaction.AvailableLeaveReasonLK = Me.AvailableLeaveReasonLK
					vmPostTransaction.PupilActivityViewModel = Me.CurrentListViewModel
					' The first available leave reason is preselected as the default.
					vmPostTransaction.LeaveReasonLK = Me.AvailableLeaveReasonLK.Item(0)

					' An invoice is attached only when the delegate has an invoice collection;
					' otherwise DLInvoiceViewModel keeps its default.
					If (Me.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing) Then
						vmPostTransaction.DLInvoiceViewModel = Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel
					End If

					Await Me.FinanceManager.PrepareWithdrawalDelegateAsync(vmPostTransaction)

				End If

				Return True

			Case "ReInvite"
				Await Me.ReInviteAsync(LKServiceTypeModel, EventDsc)
				Return True

			Case "AddPupil"
				Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.AddPupil
				Return True

			Case "SavePupil"
				Me.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary
				Return True

			Case Else

				Dim strDebtor As String = ""

				' Individual debtors get Title, FirstName and LastName joined by single spaces, so
				' "Dr", "A" and "B" give "Dr A B". Other debtors use ContactName.
				If (Me.CurrentListViewModel.ActivityDebtor_Individual) Then
					strDebtor = Me.CurrentListViewModel.ActivityDebtor_Title & " " & Me.CurrentListViewModel.ActivityDebtor_FirstName & " " & Me.CurrentListViewModel.ActivityDebtor_LastName
				Else
					strDebtor = Me.CurrentListViewModel.ActivityDebtor_ContactName
				End If

				' Any unmatched Param is forwarded with the fixed context "Event", the event
				' description, the debtor name and email, and the service type.
				Dim blnResults As Boolean = Await Me.FinanceManager.ProcessCommand(Param, Me.ParentRecordCardViewModel, Me.CurrentListViewModel, Me.CurrentListViewModel.DLInvoiceViewModelCollection, "Event", EventDsc, strDebtor, Me.CurrentListViewModel.ActivityDebtor_Email, LKServiceTypeModel)

				Return blnResults

		End Select

	End Function



#Region "Proxy"


	''' <summary>
	''' Loads one delegate, then the leave reason lookup, then its event, each step only after the
	''' previous one succeeds. The first failure after the delegate lookup shows an error and
	''' returns that reply. If the delegate lookup itself fails, its reply is returned with no
	''' message.
	''' </summary>
	Public Async Function LoadDelegatesByID(ByVal EventDelegate As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		Dim objEventDelegateProxy As EventDelegateProxy
		Dim objServerLKModelReplyContext As ServerLKModelReplyContext(Of LKEventDelegateModel)

		objEventDelegateProxy = New EventDelegateProxy
		objServerLKModelReplyContext = Await objEventDelegateProxy.EventDelegateLookupItemAsync(EventDelegate, False)

		' vmList is replaced before success is checked, so a failed lookup still leaves an empty
		' list.
		Me.vmList = New ObjectModel.ObservableCollection(Of IPupilActivityViewModel)

		If (objServerLKModelReplyContext.Success) Then

			Dim objLKEventDelegateModel As LKEventDelegateModel
			Dim vmEventDelegate As EventDelegateViewModel

			'Update the vmSelected Item
			objLKEventDelegateModel = objServerLKModelReplyContext.Model
			vmEventDelegate = New EventDelegateViewModel(Me, True)
			With vmEventDelegate
				.LKViewModel = New LKEventDelegateViewModel With {.LKEventDelegateModel = objLKEventDelegateModel}
			End With
			Dim vmSelected As EventDelegateViewModel = vmEventDelegate

			' GetItem(0) is called on the new view model, and a failure is reported as "Error
			' Loading Applicant".
			Dim objServerReplyContext As Tortenix.Xperios.Core.ServerReplyContext = Await vmSelected.GetItem(0)

			If (objServerReplyContext.Success) Then

				Dim objLeaveReasonProxy As LeaveReasonProxy = New LeaveReasonProxy
				Dim objServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await objLeaveReasonProxy.LeaveReasonLookupAsync("", False)

				If (objServerLKModelListReplyContext.Success) Then

					'vmLK LeaveReason Lookup
					Me.LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
					For Each objLeaveReasonModel As LKLeaveReasonModel In objServerLKModelListReplyContext.ModelList

						Dim vmLKLeaveReason As LKLeaveReasonViewModel = New LKLeaveReasonViewModel With {.LKLeaveReasonModel = objLeaveReasonModel}
						Me.LeaveReasonLK.Add(vmLKLeaveReason)

					Next

					Dim objEventProxy As EventProxy = New EventProxy
					' The event is looked up by the EventID stored on the delegate model.
					Dim objServerLKModelReplyContext2 As ServerLKModelReplyContext(Of LKEventModel) = Await objEventProxy.EventLookupItemAsync(objLKEventDelegateModel.EventID, False)

					If (objServerLKModelReplyContext2.Success) Then

						' EventLK holds only this single event.
						Me.EventLK = New List(Of LKEventViewModel)
						Me.EventLK.Add(New LKEventViewModel With {.LKEventModel = objServerLKModelReplyContext2.Model})

					Else
						BaseViewModel.DisplayErrorMessage("Error Loading Event Lookup", objServerLKModelReplyContext2.ErrorContext.ToString)
						Return objServerLKModelReplyContext2.ToServerReplyContext
					End If

					Me.RaisePropertyChanged("vmFilteredList")
					Me.SetSelected(-1, True)
					' FinanceManager is created only after all three lookups succeed, using the
					' parent record card and parent container.
					Me.FinanceManager = New FinanceManager(Me.ParentRecordCardViewModel, Me.ParentContainerViewModel)

				Else
					BaseViewModel.DisplayErrorMessage("Error Loading LeaveReason Lookup", objServerLKModelListReplyContext.ErrorContext.ToString)
					Return objServerLKModelListReplyContext.ToServerReplyContext
				End If

			Else
				BaseViewModel.DisplayErrorMessage("Error Loading Applicant", objServerReplyContext.ErrorContext.ToString)
				Return objServerReplyContext
			End If

		End If

		Return objServerLKModelReplyContext

	End Function


	''' <summary>
	''' The caller's FinanceManager is stored first, so it is set even if the lookup fails.
	''' </summary>
	Public Async Function LoadDelegatesByEventAsync(ByVal EventID As Guid, ByVal FinanceManager As FinanceManager) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		Me.FinanceManager = FinanceManager

		Dim objEventDelegateProxy As EventDelegateProxy = New EventDelegateProxy

		Dim objServerModelListReplyContext As ServerModelListReplyContext(Of LKEventDelegateModel) = Await objEventDelegateProxy.EventDelegateLookupByEventIDAsync(EventID, False)

		' vmList is reset whether or not the lookup succeeds.
		Me.vmList = New ObjectModel.ObservableCollection(Of IPupilActivityViewModel)

		If (objServerModelListReplyContext.Success) Then

			For Each objLKEventDelegateModel As LKEventDelegateModel In objServerModelListReplyContext.ModelList

				' One EventDelegateViewModel is constructed per returned model, each with Me as
				' its parent and True.
				Dim vmEventDelegate As EventDelegateViewModel = New EventDelegateViewModel(Me, True)

				With vmEventDelegate
					.LKViewModel = New LKEventDelegateViewModel With {.LKEventDelegateModel = objLKEventDelegateModel}
				End With
				Dim vmSelected As EventDelegateViewModel = vmEventDelegate

			Next

		End If


		' This runs on both success and failure, so bindings are notified and SetSelected(-1,
		' True) is called either way.
		Me.RaisePropertyChanged("vmFilteredList")
		Me.SetSelected(-1, True)

		Return objServerModelListReplyContext

	End Function

#End Region

End Class
