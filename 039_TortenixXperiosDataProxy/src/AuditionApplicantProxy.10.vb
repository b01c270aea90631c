' Fetches lists of audition applicant models by formatting one Guid key and a dependants mask into
' a query string, then passing it with a fixed route to the inherited GetModelListAsync.
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy


#Region "Custom Methods"


    Public Async Function GetAuditionApplicantModelListByBookerAsync(ByVal Booker As Guid,
                                                                    ByVal AuditionApplicantDependantsMask As Integer) _
        As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        ' String.Format writes the Guid in its default hyphenated form and the mask as a decimal
        ' integer; the string is not URL-encoded.
        Dim params As String = String.Format("Booker={0}&AuditionApplicantDependantsMask={1}", Booker, AuditionApplicantDependantsMask)
        ' ConfigureAwait(False) lets the result return without resuming on the caller's
        ' synchronization context.
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByBooker", params).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantModelListByBursary1Async(ByVal Bursary1 As Guid,
                                                                    ByVal AuditionApplicantDependantsMask As Integer) _
        As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))

        ' Same query shape as the Booker lookup; only the key name and route differ.
        Dim params As String = String.Format("Bursary1={0}&AuditionApplicantDependantsMask={1}", Bursary1, AuditionApplicantDependantsMask)
        Return Await Me.GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByBursary1", params).ConfigureAwait(False)
    End Function


#End Region

End Class
