' Holds a group of counts as a list item, each a nullable Integer marked DataMember.
Imports System.Runtime.Serialization

Public Class Configuration_SelectJobManifestModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties "

	''' <summary>
	''' Every count starts as Nothing, which stays distinct from a real zero, so a consumer can tell
	''' an unset figure from an empty one.
	''' </summary>
	<DataMember()>
	Public Property TuitionProgressionCount As Integer? = Nothing

	<DataMember()>
	Public Property GroupProgressionCount As Integer? = Nothing

	<DataMember()>
	Public Property OpenConsultations As Integer? = Nothing

	<DataMember()>
	Public Property ActiveReportPeriods As Integer? = Nothing

	''' <summary>
	''' Nothing here means the count was never set, not that there are no unpaid invoices.
	''' </summary>
	<DataMember()>
	Public Property UnpaidInvoices As Integer? = Nothing

	<DataMember()>
	Public Property UnsignedSLAs As Integer? = Nothing

	<DataMember()>
	Public Property BookingReminderCount As Integer? = Nothing

	<DataMember()>
	Public Property UnconfirmedLessonCount As Integer? = Nothing

	<DataMember()>
	Public Property HireProgressCount As Integer? = Nothing

	<DataMember()>
	Public Property SchoolHireProgressCount As Integer? = Nothing

	<DataMember()>
	Public Property OverpaymentCount As Integer? = Nothing

#End Region
End Class
