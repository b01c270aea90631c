' Fetches exam session applicant lists from the server, each filtered by one Guid key, and loads
' them into this collection. All five methods run the same sequence: build a fresh proxy, await
' the filtered query, pass the reply to LoadList, then load lookups unless the collection is a
' dependency view model. The reply is returned so callers can inspect it.
Imports Tortenix.Models
Imports Tortenix.Models.DemoData
Imports Tortenix.DataProxy
Imports System.Data.SqlClient
Imports System.Threading.Tasks
Imports Zendevio.ViewModels
Imports Tortenix.Core

#Region " class ExamSessionApplicantViewModelCollection "

Partial Public Class ExamSessionApplicantViewModelCollection
	Inherits PupilActivityViewModelCollection

	''' <summary>
	''' The proxy's second argument is fixed at False here and in the other four methods. A new
	''' proxy is created per call, so no proxy is shared between queries.
	''' </summary>
	Public Async Function GetItemsByExamBoardGrade(ExamBoardGrade As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
		Dim proxy As New ExamSessionApplicantProxy()
		Dim response As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await proxy.GetExamSessionApplicantByExamBoardGradeAsync(ExamBoardGrade,
																																			 False)
		' The reply is loaded before the dependency check, so the list is filled on both paths.
		Me.LoadList(response)
		' Dependency collections return right after loading and leave LookupsLoaded unchanged.
		' Only other collections await LoadLookups.
		If Me.IsDependancyViewModel Then Return response
		Me.LookupsLoaded = Await Me.LoadLookups()
		Return response
	End Function

	Public Async Function GetItemsByBooker(Booker As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
		Dim proxy As New ExamSessionApplicantProxy()
		Dim response As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await proxy.GetExamSessionApplicantByBookerAsync(Booker,
																																			 False)
		Me.LoadList(response)
		If Me.IsDependancyViewModel Then Return response
		Me.LookupsLoaded = Await Me.LoadLookups()
		Return response
	End Function

	Public Async Function GetItemsByExamSession(ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
		Dim proxy As New ExamSessionApplicantProxy()
		Dim response As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await proxy.GetExamSessionApplicantByExamSessionAsync(ExamSession,
																																			 False)
		Me.LoadList(response)
		If Me.IsDependancyViewModel Then Return response
		Me.LookupsLoaded = Await Me.LoadLookups()
		Return response
	End Function

	Public Async Function GetItemsByAdditionalInformationForm(AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
		Dim proxy As New ExamSessionApplicantProxy()
		Dim response As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await proxy.GetExamSessionApplicantByAdditionalInformationFormAsync(AdditionalInformationForm,
																																			 False)
		Me.LoadList(response)
		If Me.IsDependancyViewModel Then Return response
		Me.LookupsLoaded = Await Me.LoadLookups()
		Return response
	End Function

	''' <summary>
	''' Follows the same sequence as the other methods, keyed on InvoiceTransID.
	''' </summary>
	Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
		Dim proxy As New ExamSessionApplicantProxy()
		Dim response As ServerModelListReplyContext(Of ExamSessionApplicantModel) = Await proxy.GetExamSessionApplicantByInvoiceTransIDAsync(InvoiceTransID,
																																			 False)
		Me.LoadList(response)
		If Me.IsDependancyViewModel Then Return response
		Me.LookupsLoaded = Await Me.LoadLookups()
		Return response
	End Function

End Class

#End Region
