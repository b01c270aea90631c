' Finds the exam session applicants whose row holds a given Guid in one column: the first or
' second bursary, the booker, the debtor, the discount code, the invoice transaction or the exam
' centre. Each public method picks a table name from the UseMasterDatabase flag and builds a
' one-column equality filter against that table. It then passes the filter text to the shared
' ExamSessionApplicantLookupAsync and returns that reply unchanged. The methods share only that
' flag, need no call order, and each awaits one lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Errors
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Data
Imports Tortenix.Xperios.Data.Configuration
Imports Tortenix.Xperios.Data.Constants.DBTables
Imports Tortenix.Xperios.Data.Constants.SettingsEnums
Imports Tortenix.Xperios.Data.Internal.Extensions
Imports Tortenix.Xperios.Data.Internal.StoredProcedures
Imports Tortenix.Xperios.Models
Imports System.Data.Common
Imports System.Linq.Expressions

Partial Public Class ExamSessionApplicantProxy
	Inherits TortenixBaseProxy

#Region "   ExamSessionApplicantLookupByBursary1Async(Bursary1 As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one bursary.</summary>
	Public Async Function ExamSessionApplicantLookupByBursary1Async(Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		' NameOf gives the identifier as text, so the prefix is tblExamSessionApplicantMaster when
		' UseMasterDatabase is True and tblExamSessionApplicant otherwise; the column must be
		' qualified with the table the shared lookup reads.
		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' The Guid is interpolated in its default 36-character hyphenated form inside quotes,
		' giving for example tblExamSessionApplicant.Bursary1 = '<guid>' with no other condition.
		Dim lWhere As String = $"{lTable}.Bursary1 = '{Bursary1}'"

		' The filter travels only as text, so any change to column or table names must be kept in
		' step with the shared lookup.
		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

#Region "   ExamSessionApplicantLookupByBursary2Async(Bursary2 As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one bursary.</summary>
	Public Async Function ExamSessionApplicantLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		' Same table choice as the Bursary1 lookup; only the column differs.
		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' Matches on Bursary2 alone, so an applicant holding the Guid only in Bursary1 is not
		' returned here.
		Dim lWhere As String = $"{lTable}.Bursary2 = '{Bursary2}'"

		' Awaited so the caller gets the reply list rather than a pending task.
		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

#Region "   ExamSessionApplicantLookupByBookerAsync(Booker As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one booker.</summary>
	Public Async Function ExamSessionApplicantLookupByBookerAsync(Booker As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' Filters by the booker column, one equality and no ordering.
		Dim lWhere As String = $"{lTable}.Booker = '{Booker}'"

		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

#Region "   ExamSessionApplicantLookupByDebtorAsync(Debtor As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one debtor.</summary>
	Public Async Function ExamSessionApplicantLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' Debtor may differ from booker, so the two lookups can return different rows for one
		' Guid.
		Dim lWhere As String = $"{lTable}.Debtor = '{Debtor}'"

		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

#Region "   ExamSessionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one DiscountCodeID.</summary>
	Public Async Function ExamSessionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' Only applicants whose DiscountCodeID equals the Guid are matched.
		Dim lWhere As String = $"{lTable}.DiscountCodeID = '{DiscountCodeID}'"

		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

#Region "   ExamSessionApplicantLookupByInvoiceTransIDAsync(InvoiceTransID As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one InvoiceTransID.</summary>
	Public Async Function ExamSessionApplicantLookupByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' Matches rows linked to one invoice transaction.
		Dim lWhere As String = $"{lTable}.InvoiceTransID = '{InvoiceTransID}'"

		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

#Region "   ExamSessionApplicantLookupByExamCentreAsync(ExamCentre As Guid) As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)"
	''' <summary>Lookup the Exam Session Applicants for one ExamCentre.</summary>
	Public Async Function ExamSessionApplicantLookupByExamCentreAsync(ExamCentre As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))

		Dim lTable As String = If(UseMasterDatabase, NameOf(tblExamSessionApplicantMaster), NameOf(tblExamSessionApplicant))
		' Last filter of the set; like the others it relies on the table prefix chosen just above.
		Dim lWhere As String = $"{lTable}.ExamCentre = '{ExamCentre}'"

		' Returns whatever the shared lookup yields, including an empty list when nothing matches.
		Return Await ExamSessionApplicantLookupAsync(lWhere)

	End Function
#End Region

End Class
