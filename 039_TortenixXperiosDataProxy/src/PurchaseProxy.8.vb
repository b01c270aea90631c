Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports System.Collections.Generic
Imports System.Net.Http
Imports System.Net.Http.Json
Imports System.Threading.Tasks

Partial Public Class PurchaseProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' PurchaseLookupByResourceTypeAsync
	''' </summary>
	''' <param name="ResourceType"></param>
	''' <returns></returns>
	Public Async Function PurchaseLookupByResourceTypeAsync(ByVal ResourceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
		' The filter column is qualified with the master or local purchase table name, chosen
		' from UseMasterDatabase on every call.
		Dim MBName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
		' The Guid is written in its default hyphenated form inside single quotes, e.g.
		' ResourceType = '3f2504e0-4f89-11d3-9a0c-0305e82c3301'.
		Return Await PurchaseLookupAsync($"{MBName}.ResourceType = '{ResourceType}'")
	End Function
	''' <summary>
	''' PurchaseLookupByServiceTypeAsync
	''' </summary>
	''' <param name="ServiceType"></param>
	''' <returns></returns>
	Public Async Function PurchaseLookupByServiceTypeAsync(ByVal ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
		' Same table choice as the resource type lookup, so all three lookups agree on master
		' or local.
		Dim MBName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
		Return Await PurchaseLookupAsync($"{MBName}.ServiceType = '{ServiceType}'")
	End Function
	''' <summary>
	''' PurchaseLookupByVATCodeAsync
	''' </summary>
	''' <param name="VATCode"></param>
	''' <returns></returns>
	Public Async Function PurchaseLookupByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPurchaseModel))
		Dim MBName As String = If(UseMasterDatabase, "tblPurchaseMaster", "tblPurchase")
		Return Await PurchaseLookupAsync($"{MBName}.VATCode = '{VATCode}'")
	End Function

	''' <summary>
	''' Get an PurchaseModel object given a Guid
	''' </summary>
	''' <param name="PurchaseID"></param>
	''' <returns></returns>
	Public Async Function GetPurchaseModelAsync(PurchaseID As Guid) As Task(Of ServerModelReplyContext(Of PurchaseModel))
		' A Guid formats as 36 hex digits and hyphens without braces, so it needs no escaping
		' in the query string.
		Dim queryString As String = $"PurchaseID={PurchaseID}"
		' ConfigureAwait(False) lets the continuation run off the caller's context, because
		' only the reply is passed back.
		Return Await GetModelAsync(Of PurchaseModel)("Purchase", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Returns a list of Purchase objects given by the AcademicYear
	''' </summary>
	Public Async Function GetPurchaseModelListByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
		Dim queryString As String = $"AcademicYear={AcademicYear}"

		' The route names the filter action on the Purchase controller; the key in queryString
		' must match that action's parameter name.
		Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByAcademicYear", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Returns a list of Purchase objects given by the ActivityRate
	''' </summary>
	Public Async Function GetPurchaseModelListByActivityRateAsync(ByVal ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
		Dim queryString As String = $"ActivityRate={ActivityRate}"

		Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByActivityRate", queryString).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Returns a list of Purchase objects given by the Booker
	''' </summary>
	Public Async Function GetPurchaseModelListByBookerAsync(ByVal Booker As Guid) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
		Dim queryString As String = $"Booker={Booker}"

		Return Await GetModelListAsync(Of PurchaseModel)("Purchase/GetPurchaseModelListByBooker", queryString).ConfigureAwait(False)
	End Function

End Class
