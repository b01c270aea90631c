' Wraps server calls for DLInvoice records. Each method builds a route under "DLInvoice" and, for
' reads, a query string from its parameters, then hands both to base-class helpers that return
' reply contexts. Update methods call AcceptAllChanges on the models they sent only when the reply
' reports success, so a failed call leaves change tracking intact for a retry. The single-record
' sync update wraps its model in a one-item list and defers to UpdateDLInvoiceListToSyncAsync.
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceProxy
	Inherits TortenixBaseProxy

#Region " Proxy Methods "

	Public Async Function SelectDashboardDisplayByDebtorDateAsync(Debtor As Guid, DateFrom As DateTime, DateTo As DateTime) As Task(Of ServerModelListReplyContext(Of Models.DLInvoice_SelectDashboardDisplayByDebtorDateModel))

		' Both dates are converted to UTC and written in ISO 8601 form with milliseconds and a
		' literal Z, so the server gets an unambiguous instant whatever the client's time zone.
		Dim args As String = String.Format("Debtor={0}&DateFrom={1}&DateTo={2}", Debtor, DateFrom.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), DateTo.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

		Return Await Me.GetModelListAsync(Of Models.DLInvoice_SelectDashboardDisplayByDebtorDateModel)("DLInvoice/SelectDashboardDisplayByDebtorDate", args).ConfigureAwait(False)
	End Function

	Public Async Function GetDLInvoiceModelListByDebtorInvoiceTypeAsync(Debtor As Guid, InvoiceType As Byte, DLInvoiceDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of Models.DLInvoiceModel))

		Dim args As String = String.Format("Debtor={0}&InvoiceType={1}&DLInvoiceDependantsMask={2}", Debtor, InvoiceType, DLInvoiceDependantsMask)

		Return Await Me.GetModelListAsync(Of Models.DLInvoiceModel)("DLInvoice/GetDLInvoiceModelListByDebtorInvoiceType", args).ConfigureAwait(False)
	End Function

	Public Async Function UpdateDLInvoiceModelAsync(DLInvoiceModel As Models.DLInvoiceModel) As Task(Of ServerReplyContext)

		Dim R As ServerReplyContext = Await Me.UpdateModelAsync(Of Models.DLInvoiceModel)("DLInvoice", DLInvoiceModel).ConfigureAwait(False)

		' Change flags are cleared only after the server confirms the update, so a failed update
		' still shows the model as pending.
		If R.Success Then DLInvoiceModel.AcceptAllChanges()

		Return R
	End Function

	Public Async Function UpdateDLInvoiceModelListAsync(DLInvoiceModels As List(Of Models.DLInvoiceModel)) As Task(Of ServerReplyContext)

		If DLInvoiceModels.Count > 0 Then
			' Only added, modified or deleted models are sent, so MD can be empty even when the
			' input list is not.
			Dim MD As List(Of Models.DLInvoiceModel) = (From m In DLInvoiceModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim R As ServerReplyContext = Await Me.UpdateModelListAsync(Of Models.DLInvoiceModel)("DLInvoice", MD).ConfigureAwait(False)
			If R.Success Then
				For Each M As Models.DLInvoiceModel In MD
					M.AcceptAllChanges()
				Next
			End If
			Return R
		End If

		' An empty input list makes no server call and returns a new ServerReplyContext with its
		' fields left at their defaults.
		Return New ServerReplyContext
	End Function

	Public Async Function GetDLInvoiceToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer,
	 CustomerID As Guid, Owner As Guid,
	 SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.DLInvoiceModel))

		Return Await Me.GetToSyncAsync(Of Models.DLInvoiceModel)("DLInvoice", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	Public Async Function UpdateDLInvoiceToSyncAsync(RecordInSync As Boolean, DLInvoiceModel As Models.DLInvoiceModel) As Task(Of ServerReplyContext)

		Return Await Me.UpdateDLInvoiceListToSyncAsync(RecordInSync, New List(Of Models.DLInvoiceModel) From {DLInvoiceModel}).ConfigureAwait(False)
	End Function

#End Region

End Class
