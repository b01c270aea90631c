' Each method turns its Guid (or, for RediarisePupilAsync, two Guids and a date) into a query
' string of key=value pairs with String.Format. It then passes that string and a fixed
' TuitionApplicant route to the inherited GetModelListAsync and awaits the typed list reply it
' returns. The methods share no state of their own, so they can be called in any order.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function GetTuitionApplicantModelListByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Const a0aContext As String = "AdditionalInformationForm={0}"
        ' A Guid formats by default as 32 hex digits in hyphenated groups, so its text has no
        ' characters that need escaping.
        Dim a0a As String = String.Format(a0aContext, AdditionalInformationForm)

        ' ConfigureAwait(False) means the continuation does not resume on the caller's captured
        ' context.
        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByAdditionalInformationForm", a0a).ConfigureAwait(False)

    End Function

    Public Async Function GetTuitionApplicantModelListByProspectusItemAsync(ByVal ProspectusItem As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Const a0aContext As String = "ProspectusItem={0}"
        Dim a0a As String = String.Format(a0aContext, ProspectusItem)

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByProspectusItem", a0a).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' This builds a three-part query joined by "&amp;".
    ''' </summary>
    Public Async Function RediarisePupilAsync(ByVal TuitionApplicant As System.Guid, ByVal AcademicYear As System.Guid, ByVal StartDate As System.DateTime) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_RediarisePupilModel))

        Const a0aContext As String = "TuitionApplicant={0}&AcademicYear={1}&StartDate={2}"
        ' The date is converted to UTC first, and the quoted literals fix the separators
        ' regardless of culture. For example, a local 10:30:00.5 in a zone two hours ahead of UTC
        ' is sent as T08:30:00.500Z. A DateTime of unspecified kind is treated as local time by
        ' ToUniversalTime.
        Dim a0a As String = String.Format(a0aContext, TuitionApplicant, AcademicYear, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        Return Await Me.GetModelListAsync(Of TuitionApplicant_RediarisePupilModel)("TuitionApplicant/RediarisePupil", a0a).ConfigureAwait(False)


    End Function

    Public Async Function GetTuitionApplicantModelListByPupilIDAsync(ByVal PupilID As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        ' Do not direct concatenate URL-Strings!

        Const a0aContext As String = "PupilID={0}"
        Dim a0a As String = String.Format(a0aContext, PupilID)

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByPupilID", a0a).ConfigureAwait(False)


    End Function

    Public Async Function GetTuitionApplicantModelListByRemissionAsync(ByVal Remission As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        ' Do not direct concatenate URL-Strings!

        ' Remission
        Const a0aContext As String = "Remission={0}"
        Dim a0a As String = String.Format(a0aContext, Remission)

        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByRemission", a0a).ConfigureAwait(False)


    End Function

    Public Async Function GetTuitionApplicantModelListByServiceTypeAsync(ByVal ServiceType As System.Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

        Const a0aContext As String = "ServiceType={0}"
        Dim a0a As String = String.Format(a0aContext, ServiceType)

        ' The query key and the route name are separate literals, so renaming one leaves the other
        ' unchanged.
        Return Await Me.GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByServiceType", a0a).ConfigureAwait(False)

    End Function

End Class
