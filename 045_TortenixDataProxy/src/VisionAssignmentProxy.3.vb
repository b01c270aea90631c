' Fetches lists of VisionAssignmentModel records from a server, with one method for each
' combination of filters. Each method puts its Guid filters and the integer mask into a query
' string of name=value pairs joined by "&". It passes that string, a route named after the method
' and the UseMaster flag to the inherited GetListAsync, then returns the reply unchanged. The
' methods share no state and can be called in any order.
Option Explicit On
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class VisionAssignmentProxy
	Inherits TortenixBaseProxy
#Region "Getting Data Type One"
	''' <summary>
	''' A Guid interpolates in its default hyphenated form and a non-negative mask as plain digits,
	''' so the query needs no escaping, for example "VisionAssignmentDependantsMask=3".
	''' </summary>
	Public Async Function GetVisionAssignmentByVisionWorkflowAsync(ByVal VisionWorkflow As Guid, ByVal VisionAssignmentDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim pString = $"VisionWorkflow={VisionWorkflow}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
		' ConfigureAwait(False) lets the rest of the method run without the caller's
		' synchronization context. UseMaster goes through as given and defaults to False.
		Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByVisionWorkflowAsync", pString, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetVisionAssignmentByVisionPeriodAsync(ByVal VisionPeriod As Guid, ByVal VisionAssignmentDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim pString = $"VisionPeriod={VisionPeriod}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
		Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByVisionPeriodAsync", pString, UseMaster).ConfigureAwait(False)
	End Function
	''' <summary>
	''' The two Guids travel as separate keys, always in the order period and then workflow, ahead
	''' of the mask.
	''' </summary>
	Public Async Function GetVisionAssignmentByVisionPeriodVisionWorkflowAsync(ByVal VisionPeriod As Guid, ByVal VisionWorkflow As Guid, ByVal VisionAssignmentDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim pString = $"VisionPeriod={VisionPeriod}&VisionWorkflow={VisionWorkflow}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
		Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByVisionPeriodVisionWorkflowAsync", pString, UseMaster).ConfigureAwait(False)
	End Function
	''' <summary>
	''' This query has the same shape as the period-and-workflow query; only the second key, here
	''' TeacherID, and the route differ.
	''' </summary>
	Public Async Function GetVisionAssignmentByVisionPeriodTeacherIDAsync(ByVal VisionPeriod As Guid, ByVal TeacherID As Guid, ByVal VisionAssignmentDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim pString = $"VisionPeriod={VisionPeriod}&TeacherID={TeacherID}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
		Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByVisionPeriodTeacherIDAsync", pString, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetVisionAssignmentByVisionPeriodPartnerAsync(ByVal VisionPeriod As Guid, ByVal Partner As Guid, ByVal VisionAssignmentDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim pString = $"VisionPeriod={VisionPeriod}&Partner={Partner}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
		Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByVisionPeriodPartnerAsync", pString, UseMaster).ConfigureAwait(False)
	End Function
	''' <summary>
	''' The period-and-moderator query follows the same pattern; any new filter needs its own key
	''' name and a matching route string.
	''' </summary>
	Public Async Function GetVisionAssignmentByVisionPeriodModeratorAsync(ByVal VisionPeriod As Guid, ByVal Moderator As Guid, ByVal VisionAssignmentDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentModel))
		Dim pString = $"VisionPeriod={VisionPeriod}&Moderator={Moderator}&VisionAssignmentDependantsMask={VisionAssignmentDependantsMask}"
		Return Await GetListAsync(Of VisionAssignmentModel)("VisionAssignment/GetVisionAssignmentByVisionPeriodModeratorAsync", pString, UseMaster).ConfigureAwait(False)
	End Function
#End Region
End Class
