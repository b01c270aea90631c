' Builds a query string from each method's arguments and passes it, with a "Debtor/..." route, to
' the inherited GetModelListAsync, returning the typed model list reply that call produces. Every
' method follows one pattern: format the arguments, await the shared call with
' ConfigureAwait(False), and return. The two send methods use the same list call as the select
' methods, so they also yield a list of models. No state is held here, so the methods can be
' called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region " SELECT object(s)... "

    Public Async Function [SelectSchoolInvoicesToRaiseAsync](ByVal AcademicYear As Guid, ByVal AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectSchoolInvoicesToRaiseModel))
        ' Guid values format in their default hyphenated form of hex digits, so they go into the
        ' query string without escaping.
        Dim args As String = String.Format("AcademicYear={0}&AcademicYearTerm={1}", AcademicYear, AcademicYearTerm)
        ' ConfigureAwait(False) lets the rest of the method continue without returning to the
        ' caller's synchronization context.
        Return Await Me.GetModelListAsync(Of Debtor_SelectSchoolInvoicesToRaiseModel)("Debtor/SelectSchoolInvoicesToRaise", args).ConfigureAwait(False)
    End Function

    Public Async Function [SelectSLAHireAsync](ByVal SchoolID As Guid, ByVal AcademicYear As Guid, ByVal FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of Debtor_SelectSLAHireModel))
        ' Uses the same three parameters, in the same order, as the purchase query; only the route
        ' and model type differ.
        Dim args As String = String.Format("SchoolID={0}&AcademicYear={1}&FinancialYear={2}", SchoolID, AcademicYear, FinancialYear)
        Return Await Me.GetModelListAsync(Of Debtor_SelectSLAHireModel)("Debtor/SelectSLAHire", args).ConfigureAwait(False)
    End Function

    Public Async Function [SelectSLAPurchaseAsync](ByVal SchoolID As Guid, ByVal AcademicYear As Guid, ByVal FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of Debtor_SelectSLAPurchaseModel))
        Dim args As String = String.Format("SchoolID={0}&AcademicYear={1}&FinancialYear={2}", SchoolID, AcademicYear, FinancialYear)
        Return Await Me.GetModelListAsync(Of Debtor_SelectSLAPurchaseModel)("Debtor/SelectSLAPurchase", args).ConfigureAwait(False)
    End Function

    Public Async Function [SelectSLATuitionAsync](ByVal SchoolID As Guid, ByVal AcademicYear As Guid, ByVal FinancialYear As Integer, ByVal ServiceType As Guid, ByVal Status As String) As Task(Of ServerModelListReplyContext(Of Debtor_SelectSLATuitionModel))
        ' Status is URL-escaped; a Nothing Status is sent as an empty string, so "Status=" is
        ' still sent with no value.
        Dim args As String = String.Format("SchoolID={0}&AcademicYear={1}&FinancialYear={2}&ServiceType={3}&Status={4}", SchoolID, AcademicYear, FinancialYear, ServiceType, Uri.EscapeDataString(If(Status, "")))
        Return Await Me.GetModelListAsync(Of Debtor_SelectSLATuitionModel)("Debtor/SelectSLATuition", args).ConfigureAwait(False)
    End Function

#End Region

#Region " EXECUTE procedures... "

    Public Async Function [SendAbsenteeNotificationsAsync](ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SendAbsenteeNotificationsModel))
        Dim args As String = String.Format("AcademicYear={0}", AcademicYear)
        Return Await Me.GetModelListAsync(Of Debtor_SendAbsenteeNotificationsModel)("Debtor/SendAbsenteeNotifications", args).ConfigureAwait(False)
    End Function

    Public Async Function [SendReminderNotificationsAsync]() As Task(Of ServerModelListReplyContext(Of Debtor_SendReminderNotificationsModel))
        ' Formatting an empty pattern yields an empty argument string, so the request carries no
        ' query parameters.
        Dim args As String = String.Format("")
        Return Await Me.GetModelListAsync(Of Debtor_SendReminderNotificationsModel)("Debtor/SendReminderNotifications", args).ConfigureAwait(False)
    End Function

#End Region

End Class
