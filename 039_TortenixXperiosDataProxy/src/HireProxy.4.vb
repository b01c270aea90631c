Imports System.Net.Http
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
	Inherits TortenixBaseProxy



	''' <summary>
	''' GetHireModelListByLeaveReason Routine
	''' </summary>
	Public Async Function GetHireModelListByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

		'Checked
		Dim JSONString As String = $"LeaveReason={LeaveReason}"

		' The parameter string is not JSON despite its name. It is Name=value, with the Guid in
		' its default hyphenated form. For example, LeaveReason= (12 characters) plus 36 gives
		' 48 characters.
		Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByLeaveReason", JSONString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' GetHireModelListByAdditionalInformationForm Routine
	''' </summary>
	Public Async Function GetHireModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

		'Checked
		Dim JSONString As String = $"AdditionalInformationForm={AdditionalInformationForm}"

		' Because of ConfigureAwait(False), any code added after this await may run off the
		' caller's synchronization context, so it must not touch UI state.
		Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByAdditionalInformationForm", JSONString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' GetHireModelListByPupilID Routine
	''' </summary>
	Public Async Function GetHireModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

		'Checked
		Dim JSONString As String = $"PupilID={PupilID}"

		' The key and the path both use PupilID. The other filters build the same Name=value
		' shape.
		Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByPupilID", JSONString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' GetHireModelListByRemission Routine
	''' </summary>
	Public Async Function GetHireModelListByRemissionAsync(Remission As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

		'Checked
		Dim JSONString As String = $"Remission={Remission}"

		Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByRemission", JSONString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' GetHireModelListByResourceGroup Routine
	''' </summary>
	Public Async Function GetHireModelListByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

		'Checked
		Dim JSONString As String = $"ResourceGroup={ResourceGroup}"

		Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByResourceGroup", JSONString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' GetHireModelListByResourceType Routine
	''' </summary>
	Public Async Function GetHireModelListByResourceTypeAsync(ResourceType As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

		'Checked
		Dim JSONString As String = $"ResourceType={ResourceType}"

		Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByResourceType", JSONString).ConfigureAwait(False)

	End Function

	''' <summary>
	''' ProgressSchoolHires Routine
	''' </summary>
	Public Async Function ProgressSchoolHiresAsync() As Task(Of ServerModelListReplyContext(Of Hire_ProgressSchoolHiresModel))

		'Checked
		Dim JSONString As String = $""

		' The parameter string is empty, so this request carries no filter value. The reply is
		' typed as Hire_ProgressSchoolHiresModel rather than HireModel.
		Return Await GetModelListAsync(Of Hire_ProgressSchoolHiresModel)("Hire/ProgressSchoolHires", JSONString).ConfigureAwait(False)

	End Function

End Class
