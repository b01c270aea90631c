' Four async calls each build a query string from their arguments and pass it, with a "School/..."
' route, to the inherited GetModelListAsync. Each awaits that call and returns its typed list
' reply unchanged. The two SLA selectors filter by school, academic year and financial year. The
' two Send methods take no arguments.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectPurchaseSLAAsync(SchoolID As Guid, AcademicYear As Guid, FinancialYear As Integer) As Task(Of ServerModelListReplyContext(Of School_SelectPurchaseSLAModel))
        ' Values go in unescaped; the two Guids format as hyphenated hex digits, and an Integer
        ' such as 5 gives "FinancialYear=5".
        Dim Args As String = String.Format("SchoolID={0}&AcademicYear={1}&FinancialYear={2}", SchoolID, AcademicYear, FinancialYear)
        ' ConfigureAwait(False) lets the continuation run off the caller's context, since it only
        ' hands back the result.
        Dim ResultContext As ServerModelListReplyContext(Of School_SelectPurchaseSLAModel) = Await GetModelListAsync(Of School_SelectPurchaseSLAModel)("School/SelectPurchaseSLA", Args).ConfigureAwait(False)

        Return ResultContext
    End Function

    Public Async Function SelectSLAAsync(SchoolID As Guid, AcademicYear As Guid, FinancialYear As Integer, ServiceType As Guid, Status As String) As Task(Of ServerModelListReplyContext(Of School_SelectSLAModel))
        ' Status is URL-encoded, so '&', '=' or '#' in it reach the server as text.
        ' The Guids need no escaping because they format as hex digits and hyphens.
        Dim Args As String = String.Format("SchoolID={0}&AcademicYear={1}&FinancialYear={2}&ServiceType={3}&Status={4}", SchoolID, AcademicYear, FinancialYear, ServiceType, Uri.EscapeDataString(If(Status, String.Empty)))
        Dim ResultContext As ServerModelListReplyContext(Of School_SelectSLAModel) = Await GetModelListAsync(Of School_SelectSLAModel)("School/SelectSLA", Args).ConfigureAwait(False)

        Return ResultContext
    End Function

    Public Async Function SendSLAReminderNotificationsAsync() As Task(Of ServerModelListReplyContext(Of School_SendSLAReminderNotificationsModel))
        ' This yields an empty string, so the route is called with no query arguments.
        Dim Args As String = String.Format("")
        Dim ResultContext As ServerModelListReplyContext(Of School_SendSLAReminderNotificationsModel) = Await GetModelListAsync(Of School_SendSLAReminderNotificationsModel)("School/SendSLAReminderNotifications", Args).ConfigureAwait(False)

        Return ResultContext
    End Function

    Public Async Function SendUnconfirmedLessonRemindersAsync() As Task(Of ServerModelListReplyContext(Of School_SendUnconfirmedLessonRemindersModel))
        Dim Args As String = String.Format("")
        Dim ResultContext As ServerModelListReplyContext(Of School_SendUnconfirmedLessonRemindersModel) = Await GetModelListAsync(Of School_SendUnconfirmedLessonRemindersModel)("School/SendUnconfirmedLessonReminders", Args).ConfigureAwait(False)

        Return ResultContext
    End Function

End Class
