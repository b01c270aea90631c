' A serializable list model built on ListBaseModel. Its DataMember properties start empty: the
' nullable plan year, start time, venue and earliest date begin as Nothing, and the description
' begins as an empty string.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectActivityPlansInWeekByTeacherModel : Inherits ListBaseModel

	#Region "Properties" ' ------------------------------------------------------------------------'
	<DataMember>
	Public Property ActivityPlanYear As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property ActivityPlanDsc As String = ""

	<DataMember>
	Public Property StartDateTime As Nullable(Of DateTime) = Nothing

	<DataMember>
	Public Property ActivityPlan As Guid = Guid.Empty

	<DataMember>
	Public Property VenueID As Nullable(Of Guid) = Nothing

	<DataMember>
	Public Property EarliestStartDate As Nullable(Of DateTime) = Nothing

	#End Region ' Properties '--------------------------------------------------------------------'

End Class
