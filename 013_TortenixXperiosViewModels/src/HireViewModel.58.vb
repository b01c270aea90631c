' Loads a hire record and its child assignment records through HireProxy, and recalculates the
' hire fee on the server. GetItemAsync with only a mask forwards to the id overload. That overload
' stores the mask, returns early when no update is needed, and loads lookups only for an item
' outside a collection. It then fetches the model and runs LoadLinkedTablesAsync and
' AfterGetItemAsync before clearing Modified. IncludeDependantsMask is shared state set there and
' read by LoadLinkedTablesAsync and LoadDependantListsAsync, while CalculateValuesAsync uses
' IsCalculating to keep calculations from overlapping.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region " Deprecated functions "

	Private Async Function CalculateValuesAsync() As Task(Of ServerReplyContext)
		' Polls every 500 ms with no timeout, so the loop waits for as long as another calculation
		' keeps IsCalculating True.
		Do Until Not Me.IsCalculating
			Await Task.Delay(500)
		Loop

		Dim calcReplyContext As New ServerReplyContext

		'this is a bug fix...
		'for some reason, on TuitionApplicantViewModel level, this method is called which trigger a second calculate which result in double bursaries being applied...
		'the 2nd part of the method (not run) will finish the job causing double bursaries on Tuition booking to be shown
		'the PR work of calculations is done in the DB via preapplyxxx bursaries queries related to ACY, Term, Level, Campus etc and bursary filter dates which defaults to the Start Date.
		'run at ViewModel level and nog trigger the rext of the code, preventing double calculations.

		If TypeOf Me.ParentCollection.ParentViewModel Is TuitionApplicantViewModel Then
			Dim hireApplicantViewModel As TuitionApplicantViewModel

			hireApplicantViewModel = Me.ParentCollection.ParentViewModel
			' The parent's result is returned and nothing below runs, so IsCalculating is never
			' set on this path.
			Return Await hireApplicantViewModel.CalculateValuesAsync()
		End If

		' Set before the server call so a second caller waits in the loop above; it is cleared on
		' both the failure and success paths.
		Me.IsCalculating = True

		Using _hireProxy As New HireProxy
			Dim calculateReply As ServerObjectReplyContext(Of CalculationInfoModel)

			calculateReply = Await _hireProxy.CalculateHireFee(Me.ItemModel,
															  XperiosViewModel.CurrentCustomer.PaymentProvider,
															  Me.StartDate.Value,
															  Me.CalculationAcademicYearTerm,
															  False)
			If Not calculateReply.Success Then
				Me.IsCalculating = False
				Return calculateReply
			Else
				Me.CalculationInfoModel = calculateReply.ReplyObject
				' For example, Narrative "Laptop" with CalcDescription "3 months" gives "Hire of
				' Laptop - 3 months".
				Me.InvoiceNarrative = "Hire of " & Me.Narrative & " - " & Me.CalculationInfoModel.CalcDescription

			End If
		End Using

		' Only reached on success: the item is marked modified and bound amount, visibility and
		' instalment properties are notified so the UI re-reads them.
		Me.IsCalculating = False
		Me.Modified = True
		Me.RaisePropertyChanged("Fee_Formatted")
		Me.RaisePropertyChanged("GoodsValue_Formatted")
		Me.RaisePropertyChanged("GoodsValue_Visible")
		Me.RaisePropertyChanged("VATValue_Formatted")
		Me.RaisePropertyChanged("GrossFee_Visible")
		Me.RaisePropertyChanged("GrossFee_Formatted")
		Me.RaisePropertyChanged("Discount_Formatted")
		Me.RaisePropertyChanged("Bursary1Amt_Formatted")
		Me.RaisePropertyChanged("Bursary2Amt_Formatted")
		Me.RaisePropertyChanged("RemissionAmt_Formatted")
		Me.RaisePropertyChanged("DiscountCodeAmt_Formatted")
		Me.RaisePropertyChanged("SiblingDiscount_Visible")
		Me.RaisePropertyChanged("SiblingDiscount_Formatted")
		Me.RaisePropertyChanged("SiblingDiscountType_Formatted")
		Me.RaisePropertyChanged("SiblingDiscountValue_Formatted")
		Me.RaisePropertyChanged("NettValue_Formatted")
		Me.RaisePropertyChanged("TermInfoList")
		Me.RaisePropertyChanged("MonthInfoList")
		Me.RaisePropertyChanged("ShowInstallments")
		Me.RaisePropertyChanged("DeliveryAmt_Formatted")
		Me.RaisePropertyChanged("DepositAmt_Formatted")
		Me.RefreshToolBar()

		' A new default reply is returned, not calculateReply, so on success callers get only a
		' default reply context.
		Return calcReplyContext
	End Function

#End Region


	Protected Overrides Async Function GetItemAsync(ByVal dependantsMask As Integer) As Task(Of ServerReplyContext)
		' Reuses the current HireID, so this reloads the record already held.
		Return Await Me.GetItemAsync(Me.HireID, dependantsMask)
	End Function

	Protected Overrides Async Function GetItemAsync(ByVal id As Long, ByVal dependantsMask As Integer) As Task(Of ServerReplyContext)
		Dim hireReply As ServerModelReplyContext(Of HireModel)

		Me.IncludeDependantsMask = dependantsMask
		' Returns an empty reply when no update is needed, leaving ItemModel as it was.
		If Not Await Me.UpdateRequiredAsync() Then
			Return New ServerReplyContext
		End If

		If Me.ParentCollection Is Nothing Then
			' Skipped when the item belongs to a collection.
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		Me.BeforeGetItem()

		' A successful reply with no model is turned into a failure carrying a "not found" error,
		' so callers handle a missing hire like any other error.
		hireReply = Await New HireProxy(Me.UseMaster, False).GetHireAsync(id, Me.IncludeDependantsMask)
		If hireReply.Success Then
			If hireReply.Model Is Nothing Then
				hireReply.ResultInformation = ""
				hireReply.Success = False
				hireReply.ErrorContext = New ErrorContext(String.Format("Hire with ID {0} not found", id), "", "")
				Return hireReply.ToServerReplyContext
			End If

			Me.ItemModel = hireReply.Model
			Await Me.LoadLinkedTablesAsync()
			Await Me.AfterGetItemAsync()
			' Cleared last, so any Modified flag set while loading linked tables or in
			' AfterGetItemAsync does not mark a freshly loaded item as changed.
			Me.Modified = False
		End If

		Return hireReply.ToServerReplyContext
	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		'get child Hire Assignment records
		If (Me.IncludeDependantsMask And 1) <> 0 Then
			' The child collection's lookups and data-load setup run before its rows are fetched.
			Await Me.HireAssignmentViewModelCollection.LoadLookupsAsync()
			Await Me.HireAssignmentViewModelCollection.InitialiseDataloadAsync()

			Using hireAssignmentListReply As ServerModelListReplyContext(Of HireAssignmentModel) = Await Me.HireAssignmentViewModelCollection.GetItemsByHireIDAsync(Me.HireID)
				If Not hireAssignmentListReply.Success Then
					' On failure the error is shown and returned, and HireAssignmentModels is left
					' unchanged.
					BaseViewModel.DisplayErrorMessage("Get child HireAssignment records", hireAssignmentListReply.ErrorContext)
					Return hireAssignmentListReply.ToServerReplyContext
				Else
					Me.ItemModel.HireAssignmentModels = hireAssignmentListReply.ModelList
				End If
			End Using
		End If

		Return Await Task.FromResult(New ServerReplyContext)
	End Function

	Protected Overrides Async Function LoadDependantListsAsync() As Task(Of ServerReplyContext)
		If (Me.IncludeDependantsMask And 1) <> 0 Then
			' Builds child view models from the models attached in LoadLinkedTablesAsync, guarded
			' by the same mask bit.
			Await Me.HireAssignmentViewModelCollection.LoadDependantListAsync(Me.ItemModel.HireAssignmentModels)
		End If

		Return Await Task.FromResult(New ServerReplyContext)
	End Function

End Class
