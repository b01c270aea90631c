Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLAdjustmentViewModel
#Region " Add event handlers "

	Protected Overrides Sub AddEventHandlers()
		' This overload of Add Event Handlers only exists for classes that inherit other ViewModel classes

		' Call MyBase.AddEventHandlers() first to establish inherited event handlers in this inherited class
		' This overload also ensures that all control event handlers in inherited forms are also established

		MyBase.AddEventHandlers()

		' Now Add any specific event handlers for this view model that need to be established here

	End Sub

#End Region

#Region " Remove event handlers "

	Protected Overrides Sub RemoveEventHandlers()
		' This overload of Remove Event Handlers only exists for classes that inherit other ViewModel classes

		' Call MyBase.RemoveEventHandlers() first to remove inherited event handlers in this inherited class

		MyBase.RemoveEventHandlers()

		' Now Remove any specific event handlers for this view model that need to be removed here

	End Sub

#End Region
#Region " IDataRecordViewModel Implementation "

	''' <summary>
	''' A destructive update to the Database.
	''' </summary>
	''' <returns>The server reply.</returns>
	Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
		' Replacement for overridden method.
#Region " Perform pre-processing prior to updating the Database "

		' The base checks run first. Any failure returns before the adjustment is written, so no
		' update or sync happens.
		Dim Reply As ServerReplyContext

		' Is this a DL_Adjustment?
        Reply = Await MyBase.BeforeUpdateUserCodeAsync()

        ' Are we good to proceed?
        If Not Reply.Success Then Return Reply

		' Update the DL_Adjustment
		Dim Proxy As New DLAdjustmentProxy(MyBase.UseMaster, False)
		' The ledger is synchronised only after this save succeeds.
		Reply = Await Proxy.UpdateDLAdjustmentAsync(ItemModel)

		' Good to continue?
		If Not Reply.Success Then Return Reply

		' Perform any additional processing
		Reply = Await AfterUpdateUserCodeAsync()

		' Good to continue?
		If Not Reply.Success Then Return Reply

		' Update the Ledger
		Modified = False
		' Modified is cleared before the environment sync, and the sync's outcome does not change
		' the Reply returned to the caller.
		Await UpdateLKDataAsync(Proxy)

		Return Reply

#End Region

	End Function

	''' <summary>
	''' Updates the LK data in this <see cref="DLAdjustmentViewModel"/>,
	''' synchronising the DL_Adjustment between environments.
	''' </summary>
	''' <param name="Proxy">The proxy used to update the DL_Adjustment.</param>
	Private Async Function UpdateLKDataAsync(Proxy As DLAdjustmentProxy) As Task

		' Added or changed rows send a full snapshot built from this view model's current values,
		' while deleted rows send only TransID. A row that is neither sends nothing.
		If ItemModel.WasAddedOrModified() Then

			' Copy the DL_Adjustment to be synchronised
			Dim SyncModel As New DLAdjustmentModel With {
				.TransID = Me.TransID,
				.TransNo = Me.TransNo,
				.TransType = Me.TransType,
				.TransDate = Me.TransDate,
				.Debtor = Me.Debtor,
				.Status = Me.Status,
				.AcademicYear = Me.AcademicYear,
				.AcademicYearTerm = Me.AcademicYearTerm,
				.InvoiceTransID = Me.InvoiceTransID,
				.Tags = Me.Tags,
				.CreatedBy = Me.CreatedBy,
				.AuthorisedDate = Me.AuthorisedDate,
				.AuthorisedBy = Me.AuthorisedBy,
				.CreditReason = Me.CreditReason,
				.VATCode = Me.VATCode,
				.VATRate = Me.VATRate,
				.Cost = Me.Cost,
				.Subsidy = Me.Subsidy,
				.SubsidyAmt = Me.SubsidyAmt,
				.SubsidyTransLineID = Me.SubsidyTransLineID,
				.Bursary1 = Me.Bursary1,
				.Bursary2 = Me.Bursary2,
				.Bursary1Amt = Me.Bursary1Amt,
				.Bursary2Amt = Me.Bursary2Amt,
				.Remission = Me.Remission,
				.RemissionAmt = Me.RemissionAmt,
				.DiscountCodeID = Me.DiscountCodeID,
				.DiscountCodeAmt = Me.DiscountCodeAmt,
				.DiscountDsc = Me.DiscountDsc,
				.SiblingDiscountType = Me.SiblingDiscountType,
				.SiblingDiscountValue = Me.SiblingDiscountValue,
				.SiblingDiscount = Me.SiblingDiscount,
				.MultiDiscountType = Me.MultiDiscountType,
				.MultiDiscountValue = Me.MultiDiscountValue,
				.MultiDiscount = Me.MultiDiscount,
				.Discount = Me.Discount,
				.GoodsValue = Me.GoodsValue,
				.VATValue = Me.VATValue,
				.Narrative = Me.Narrative,
				.LedgerCode = Me.LedgerCode,
				.AdjReason = Me.AdjReason,
				.ServiceType = Me.ServiceType,
				.SourceType = Me.SourceType.Value,
				.SourceID = Me.SourceID,
				.ActivityRate = Me.ActivityRate,
				.PupilID = Me.PupilID,
				.Reference = Me.Reference
			}

			' The same proxy, built with this view model's UseMaster setting, copies the snapshot
			' to the master environment.
			Await Proxy.UpdateDLAdjustmentToSyncAsync(True, SyncModel)

		ElseIf ItemModel.WasDeleted() Then

			' Only the key is needed to remove the row from the master environment.
			Await Proxy.DeleteDLAdjustmentToSyncAsync(True, Me.TransID)

		End If

	End Function

	Protected Overrides Async Function PopulateLookupsAsync() As Task(Of Boolean)

#Region " Base Lookups "

		' Populate any parent items Lookups
		Await MyBase.PopulateLookupsAsync()

#End Region

		' Lookups are marked loaded whatever the base population returned.
		LookupsLoaded = True
		Return True

	End Function
	''' <summary>
	''' Ensures that the <see cref="ContactLedgerViewModel.Debtor_DebtorLK"/> (LKDebtorViewModel Lookup for Debtor) exists in the DebtorLookup list, supporting async operations.
	''' </summary>
	Public Overrides Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task

		Await MyBase.EnsureDebtor_DebtorLKLoadedAsync()
		Exit Function

	End Function
#Region " Commands "

#Region " Refresh "


	Public Overrides Sub Refresh()

		Call MyBase.Refresh()
		Exit Sub

	End Sub

#End Region

#End Region

	''' <summary>
	''' Populates the Lookups in this <see cref="IDataRecordViewModel"/>.
	''' </summary>
	''' <returns>True if successful, false otherwise.</returns>

#End Region
End Class
