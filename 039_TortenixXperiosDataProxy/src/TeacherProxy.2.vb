' Builds query strings for teacher lookups and hands each one, with a route under Teacher, to the
' inherited GetModelListAsync or GetModelAsync. Every method awaits the reply with
' ConfigureAwait(False), so it does not resume on the caller's synchronization context. No state
' is shared between calls.
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy


    Public Async Function GetTeacherModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        ' Interpolated Booleans render as True or False, so a call with all defaults sends
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim param As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TeacherModel)("Teacher/GetTeacherModelList", param).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelAsync(ByVal TeacherID As System.Guid, ByVal TeacherDependantsMask As Integer, ByVal IncludeContact As Boolean) As Task(Of ServerModelReplyContext(Of TeacherModel))
        ' A Guid interpolates in its hyphenated 36-character form. Like the integer mask and the
        ' Boolean, it needs no escaping in a query string.
        Dim param As String = $"TeacherID={TeacherID}&TeacherDependantsMask={TeacherDependantsMask}&IncludeContact={IncludeContact}"
        ' Unlike the list lookups, the single-teacher request uses the bare Teacher route and the
        ' single-model reply type.
        Return Await GetModelAsync(Of TeacherModel)($"Teacher", param).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByLineManagerAsync(ByVal LineManager As System.Guid, ByVal TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim param As String = $"LineManager={LineManager}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await GetModelListAsync(Of TeacherModel)($"Teacher/GetTeacherModelListByLineManager", param).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByAreaAsync(ByVal Area As System.Guid, ByVal TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim param As String = $"Area={Area}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await GetModelListAsync(Of TeacherModel)($"Teacher/GetTeacherModelListByArea", param).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByTeacherIDAsync(ByVal TeacherID As System.Guid, ByVal TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        Dim param As String = $"TeacherID={TeacherID}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await GetModelListAsync(Of TeacherModel)($"Teacher/GetTeacherModelListByTeacherID", param).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherModelListByFacultyAsync(ByVal Faculty As System.Guid, ByVal TeacherDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of TeacherModel))
        ' Each ByX lookup has the same shape: one Guid filter named after its route suffix, plus
        ' the dependants mask passed unchanged as its decimal value.
        Dim param As String = $"Faculty={Faculty}&TeacherDependantsMask={TeacherDependantsMask}"
        Return Await GetModelListAsync(Of TeacherModel)($"Teacher/GetTeacherModelListByFaculty", param).ConfigureAwait(False)
    End Function

End Class
