' Teacher lookups here each turn one search value plus a dependants mask into a URL query string.
' They hand that string, with a route name and the UseMaster flag, to the inherited GetListAsync
' and return its list reply unchanged. String values are escaped and Guid values are written as
' they are, so all six methods follow the same build-then-call path and keep no state of their
' own.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Net.Http
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TeacherProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Finds teachers by pay reference; the route text matches the method name.
	''' </summary>
	Public Async Function GetTeacherByPayReferenceAsync(PayReference As String, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim Result As ServerModelListReplyContext(Of TeacherModel)
		Dim request As String
		' Nothing becomes an empty string before escaping, because Uri.EscapeDataString rejects a
		' null argument; for example "A&B 1" with mask 3 gives
		' "PayReference=A%26B%201&TeacherDependantsMask=3", so the ampersand cannot split off a
		' false parameter.
		request = $"PayReference={Uri.EscapeDataString(If(PayReference, ""))}&TeacherDependantsMask={TeacherDependantsMask}"
		' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
		' synchronization context.
		Result = Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByPayReferenceAsync", request, UseMaster).ConfigureAwait(False)
		Return Result
	End Function

	Public Async Function GetTeacherByContactNameContactIDAsync(ContactName As String, ContactID As Guid, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim Result As ServerModelListReplyContext(Of TeacherModel)
		Dim request As String
		' ContactID is a Guid and interpolates in its default hyphenated hex form, which needs no
		' escaping; only the name is escaped.
		request = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}&TeacherDependantsMask={TeacherDependantsMask}"
		Result = Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByContactNameContactIDAsync", request, UseMaster).ConfigureAwait(False)
		Return Result
	End Function

	''' <summary>
	''' Same pattern as the pay reference lookup, keyed on post code.
	''' </summary>
	Public Async Function GetTeacherByPostCodeAsync(PostCode As String, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim Result As ServerModelListReplyContext(Of TeacherModel)
		Dim request As String
		request = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}&TeacherDependantsMask={TeacherDependantsMask}"
		Result = Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByPostCodeAsync", request, UseMaster).ConfigureAwait(False)
		Return Result
	End Function

	Public Async Function GetTeacherByZendevioContactIDAsync(ZendevioContactID As Guid, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim Result As ServerModelListReplyContext(Of TeacherModel)
		Dim request As String
		' Only a Guid and an integer go into this query, so nothing needs escaping.
		request = $"ZendevioContactID={ZendevioContactID}&TeacherDependantsMask={TeacherDependantsMask}"
		Result = Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByZendevioContactIDAsync", request, UseMaster).ConfigureAwait(False)
		Return Result
	End Function

	''' <summary>
	''' Town is escaped the same way, so spaces and symbols in place names stay inside one
	''' parameter.
	''' </summary>
	Public Async Function GetTeacherByTownAsync(Town As String, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim Result As ServerModelListReplyContext(Of TeacherModel)
		Dim request As String
		request = $"Town={Uri.EscapeDataString(If(Town, ""))}&TeacherDependantsMask={TeacherDependantsMask}"
		Result = Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByTownAsync", request, UseMaster).ConfigureAwait(False)
		Return Result
	End Function

	''' <summary>
	''' An email's "@" and "+" are percent-encoded by the escaping, so they reach the server as
	''' literal characters.
	''' </summary>
	Public Async Function GetTeacherByEmailAsync(Email As String, TeacherDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherModel))
		Dim Result As ServerModelListReplyContext(Of TeacherModel)
		Dim request As String
		request = $"Email={Uri.EscapeDataString(If(Email, ""))}&TeacherDependantsMask={TeacherDependantsMask}"
		Result = Await Me.GetListAsync(Of TeacherModel)("Teacher/GetTeacherByEmailAsync", request, UseMaster).ConfigureAwait(False)
		Return Result
	End Function

End Class
