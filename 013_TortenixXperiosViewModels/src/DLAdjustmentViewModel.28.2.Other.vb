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
