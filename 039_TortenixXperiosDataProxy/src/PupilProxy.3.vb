' Each method turns its arguments into a query string and passes it, with a fixed Pupil route, to
' the inherited GetModelListAsync, returning that call's list reply unchanged.
Option Strict On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy
	Inherits TortenixBaseProxy


	Public Async Function GetPupilModelListByDisability3Async(ByVal Disability3 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
		' String.Format writes the Guid in its default hyphenated form, as in
		' Disability3=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx, and no encoding is applied here.
		Dim params As String = String.Format("Disability3={0}", Disability3)
		' ConfigureAwait(False) lets the continuation run without the caller's synchronization
		' context, so a caller blocking on a UI thread does not deadlock waiting for it.
		Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability3", params).ConfigureAwait(False)
	End Function
	Public Async Function GetPupilModelListByDisability4Async(ByVal Disability4 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
		Dim params As String = String.Format("Disability4={0}", Disability4)
		Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability4", params).ConfigureAwait(False)
	End Function


	Public Async Function FindSiblingsAcrossGroupsAndTuitionAsync(ByVal PupilID As Guid, ByVal Debtor As Guid, ByVal StartDate As DateTime) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossGroupsAndTuitionModel))
		' StartDate is converted to UTC first (an Unspecified kind counts as local time), then
		' written with milliseconds and a literal Z. The quoted separators keep culture-specific
		' date and time separators out of the text.
		Dim params As String = String.Format("PupilID={0}&Debtor={1}&StartDate={2}", PupilID, Debtor, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
		Return Await GetModelListAsync(Of Pupil_FindSiblingsAcrossGroupsAndTuitionModel)("Pupil/FindSiblingsAcrossGroupsAndTuition", params).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Same single-Guid pattern as Disability3; only the parameter name and route change, through
	''' Disability8.
	''' </summary>
	Public Async Function GetPupilModelListByDisability5Async(ByVal Disability5 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
		Dim params As String = String.Format("Disability5={0}", Disability5)
		Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability5", params).ConfigureAwait(False)
	End Function
	Public Async Function GetPupilModelListByDisability6Async(ByVal Disability6 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
		Dim params As String = String.Format("Disability6={0}", Disability6)
		Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability6", params).ConfigureAwait(False)
	End Function
	Public Async Function GetPupilModelListByDisability7Async(ByVal Disability7 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
		Dim params As String = String.Format("Disability7={0}", Disability7)
		Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability7", params).ConfigureAwait(False)
	End Function
	Public Async Function GetPupilModelListByDisability8Async(ByVal Disability8 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
		Dim params As String = String.Format("Disability8={0}", Disability8)
		Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability8", params).ConfigureAwait(False)
	End Function

End Class
