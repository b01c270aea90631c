' A serializable list model on ListBaseModel that carries one diary entry's values as DataMember
' properties and has no logic of its own. Every property has a starting value: a new random
' DiaryID, Guid.Empty for Owner, empty strings, zeros, False and Decimal.Zero, with Nothing for
' the nullable Guid and DateTime links. A fresh instance therefore has no null strings except
' ActivityPlanType.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectByOwnerDateModel : Inherits ListBaseModel

	#Region "Properties" ' ------------------------------------------------------------------------'
	<DataMember>
	Public Property DiaryID As Guid = Guid.NewGuid

	<DataMember>
	Public Property Owner As Guid = Guid.Empty

	<DataMember>
	Public Property Subject As String = ""

	<DataMember>
	Public Property Location As String = ""

	<DataMember>
	Public Property SubLocation As String = ""
	
	<DataMember>
	Public Property Description As String = ""

	<DataMember>
	Public Property ContactCategory As Integer = 0

	<DataMember>
	Public Property ActivityPlanYear As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property AcademicYearTerm As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property AcademicYear As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property SessionNo As Integer = 0

	<DataMember>
	Public Property DiaryEntryType As String = ""

	<DataMember>
	Public Property [Virtual] As Boolean = False

	<DataMember>
	Public Property Duration As Integer = 0

	<DataMember>
	Public Property StartDateTime As Nullable(Of DateTime) = Nothing

	<DataMember>
	Public Property VenueRoom As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property TaskResult As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property AllDayEvent As Boolean = False

	<DataMember>
	Public Property Reminder As Boolean = False

	''' <summary>
	''' Defaults to 0 whether Reminder is on or off, so read it together with Reminder.
	''' </summary>
	<DataMember>
	Public Property ReminderMinutesBeforeStart As Integer = 0

	<DataMember>
	Public Property RegisterKey As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property Assessment As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property TeachingGroup As String = ""

	''' <summary>
	''' Cost and AdhocPayment use Decimal for exact amounts and start at Decimal.Zero rather than
	''' Nothing.
	''' </summary>
	<DataMember>
	Public Property Cost As Decimal = Decimal.Zero

	<DataMember>
	Public Property PaymentType As String = ""

	<DataMember>
	Public Property AdhocPayment As Decimal = Decimal.Zero

	<DataMember>
	Public Property SchoolID As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property CentreID As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property TeacherID As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property TuitionApplicant As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property MadeUp As Boolean = False

	<DataMember>
	Public Property MakeUp As Boolean = False

	<DataMember>
	Public Property TravelAllowance As Integer = 0

	<DataMember>
	Public Property BreakAllowance As Integer = 0

	<DataMember>
	Public Property ActivityPlanStatus As String = ""

	<DataMember>
	Public Property ServiceTypeCategoryInt As Integer = 0

	<DataMember>
	Public Property ServiceTypeTitle As String = ""

	<DataMember>
	Public Property PayClaimProcessed As Nullable(Of DateTime) = Nothing

	<DataMember>
	Public Property TeacherPayClaim As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property Frequency As String = ""

	<DataMember>
	Public Property ActivityPlanType As String = Nothing

	<DataMember>
	Public Property ConsultationEventBooking As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property ConsultationEventSession As Nullable(Of Guid) = Nothing

	#End Region ' Properties '--------------------------------------------------------------------'

End Class
