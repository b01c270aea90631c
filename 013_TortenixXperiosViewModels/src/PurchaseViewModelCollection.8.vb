Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core


Partial Public Class PurchaseViewModelCollection
	Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region "Lookup Items By Booker & Debtor & ActivityRate & Invoice"

	''' <summary>
	''' Get list of items in the collection based on the Activity Rate, then load the collection and return the context
	''' </summary>
	''' <param name="ActivityRate"></param>
	''' <param name="ClearList"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetItemsByActivityRateAsync(ByVal ActivityRate As Guid,
												  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

		' A new proxy is built on every call, so each fetch uses UseMaster as it stands at that
		' moment.
		Dim theContext As ServerModelListReplyContext(Of PurchaseModel) = Await (New PurchaseProxy(Me.UseMaster, False).GetPurchaseModelListByActivityRateAsync(ActivityRate))
		' The list is filled before the lookups load, so if LoadLookupsAsync throws, the list
		' already holds the new items but the context is not returned.
		Await Me.LoadListAsync(theContext, ClearList)

		' A dependency view model skips the lookup load, so LookupsLoaded keeps whatever value it
		' had before.
		If Not Me.IsDependancyViewModel Then
			' LookupsLoaded is overwritten on every call with the latest result, not combined with
			' earlier ones.
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		'return the context
		Return theContext

	End Function


	''' <summary>
	''' Get list of items in the collection based on the Booker, then load the collection and return the context
	''' </summary>
	''' <param name="Booker"></param>
	''' <param name="ClearList"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetItemsByBookerAsync(ByVal Booker As Guid,
												  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

		Dim theContext As ServerModelListReplyContext(Of PurchaseModel) = Await (New PurchaseProxy(Me.UseMaster, False).GetPurchaseModelListByBookerAsync(Booker))
		' Same order as the activity rate lookup: fill the list first, then load the lookups.
		Await Me.LoadListAsync(theContext, ClearList)

		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		'return the context
		Return theContext

	End Function

	''' <summary>
	''' Get list of items in the collection based on the Debtor, then load the collection and return the context
	''' </summary>
	''' <param name="Debtor"></param>
	''' <param name="ClearList"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetItemsByDebtorAsync(ByVal Debtor As Guid,
												  Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

		Dim theContext As ServerModelListReplyContext(Of PurchaseModel) = Await (New PurchaseProxy(Me.UseMaster, False).GetPurchaseModelListByDebtorAsync(Debtor))
		' Same order as the activity rate lookup: fill the list first, then load the lookups.
		Await Me.LoadListAsync(theContext, ClearList)

		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		'return the context
		Return theContext

	End Function

	''' <summary>
	''' Get list of items in the collection based on the Term1InvoiceLine, then load the collection and return the context
	''' </summary>
	''' <param name="Term1InvoiceLineID"></param>
	''' <param name="ClearList"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Async Function GetItemsByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As Guid,
												 Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))

		Dim theContext As ServerModelListReplyContext(Of PurchaseModel) = Await (New PurchaseProxy(Me.UseMaster, False).GetPurchaseModelListByTerm1InvoiceLineIDAsync(Term1InvoiceLineID))
		' Same order as the activity rate lookup: fill the list first, then load the lookups.
		Await Me.LoadListAsync(theContext, ClearList)

		If Not Me.IsDependancyViewModel Then
			Me.LookupsLoaded = Await Me.LoadLookupsAsync()
		End If

		'return the context
		Return theContext

	End Function

#End Region


#Region "Import"


#End Region

End Class
