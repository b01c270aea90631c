' Carries one imported activity plan row: plan, venue, service type and teacher identifiers, plus
' day, start time, duration and charge basis.
Imports System.ComponentModel.DataAnnotations
Public Class ImportActivityPlan
	Implements IImportLinkedList

	Public Property ActivityPlan As Guid
	Public Property ActivityPlanDsc As String
	Public Property VenueID As Guid
	Public Property VenueName As String
	Public Property ServiceType As Guid

	''' <summary>
	''' Typed as Object, so any value can be assigned with no compile-time type checking.
	''' </summary>
	Public Property Activity As Object
	Public Property DayNo As Integer
	Public Property ChargeBasis As String
	''' <summary>
	''' Six separate week counts, one for each numbered term.
	''' </summary>
	Public Property Term1Weeks As Integer
	Public Property Term2Weeks As Integer
	Public Property Term3Weeks As Integer
	Public Property Term4Weeks As Integer
	Public Property Term5Weeks As Integer
	Public Property Term6Weeks As Integer
	Public Property TeacherID As Guid
	Public Property StartTime As Date
	Public Property Duration As Integer
	Public Property ContactCategory As Integer

End Class
