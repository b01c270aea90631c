Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Diary interface for the associated view model.
''' </summary>
Public Interface ILKDiaryViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDiaryModel As LKDiaryModel

	''' <summary>
	''' Gets the Owner value
	''' </summary>
	ReadOnly Property Owner As Guid

	''' <summary>
	''' Gets the Subject value
	''' </summary>
	ReadOnly Property Subject As String

	''' <summary>
	''' Gets the Location value
	''' </summary>
	ReadOnly Property Location As String

	''' <summary>
	''' Gets the SubLocation value
	''' </summary>
	ReadOnly Property SubLocation As String

	''' <summary>
	''' Gets the Description value
	''' </summary>
	ReadOnly Property Description As String

	''' <summary>
	''' Gets the ContactCategory value
	''' </summary>
	ReadOnly Property ContactCategory As Integer

	''' <summary>
	''' Gets the ActivityPlanYear value
	''' </summary>
	ReadOnly Property ActivityPlanYear As Guid?

	''' <summary>
	''' Gets the SessionNo value
	''' </summary>
	ReadOnly Property SessionNo As Integer

	''' <summary>
	''' Gets the ParentSessionNo value
	''' </summary>
	ReadOnly Property ParentSessionNo As Integer

	''' <summary>
	''' Gets the Duration value
	''' </summary>
	ReadOnly Property Duration As Integer

	''' <summary>
	''' Gets the StartDateTime value
	''' </summary>
	ReadOnly Property StartDateTime As DateTime?

	''' <summary>
	''' Gets the VenueRoom value
	''' </summary>
	ReadOnly Property VenueRoom As Guid?

	''' <summary>
	''' Gets the TaskResult value
	''' </summary>
	ReadOnly Property TaskResult As Guid?

	''' <summary>
	''' Gets the AllDayEvent value
	''' </summary>
	ReadOnly Property AllDayEvent As Boolean

	''' <summary>
	''' Gets the Reminder value
	''' </summary>
	ReadOnly Property Reminder As Boolean

	''' <summary>
	''' Gets the ReminderMinutesBeforeStart value
	''' </summary>
	ReadOnly Property ReminderMinutesBeforeStart As Integer

	''' <summary>
	''' Gets the PayClaimProcessed value
	''' </summary>
	ReadOnly Property PayClaimProcessed As DateTime?

	''' <summary>
	''' Gets the RegisterKey value
	''' </summary>
	ReadOnly Property RegisterKey As Guid?

End Interface
