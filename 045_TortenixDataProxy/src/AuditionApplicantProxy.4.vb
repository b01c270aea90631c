' Turns audition applicant lookups and updates into calls on the inherited base proxy helpers,
' passing UseMaster through unchanged. Each getter formats its Guid (and the mask, where there is
' one) into a "name=value" query string, names an "AuditionApplicant/..." action path, and returns
' the reply context from GetListAsync or GetObjectAsync. The update sends the whole model and
' accepts its changes only when the reply reports success.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionApplicantProxy
  Inherits TortenixBaseProxy

  Public Async Function GetAuditionApplicantByDebtorAsync(Debtor As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As  Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    ' The two pairs are joined with "&"; an interpolated Guid gives its default hyphenated form,
    ' so a mask of 3 yields "Debtor=<guid>&AuditionApplicantDependantsMask=3".
    Dim args As String = $"Debtor={Debtor}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"
    Return Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByDebtorAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetAuditionApplicantExperienceAsync(AuditionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
    ' Same single-pair query as the other three string getters; they differ only in the action
    ' path sent.
    Dim args As String = $"AuditionApplicant={AuditionApplicant.ToString}"
    Return Await GetObjectAsync(Of String)("AuditionApplicant/GetAuditionApplicantExperienceAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetAuditionApplicantReasonAsync(AuditionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
    Dim args As String = $"AuditionApplicant={AuditionApplicant.ToString}"
    Return Await GetObjectAsync(Of String)("AuditionApplicant/GetAuditionApplicantReasonAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetAuditionApplicantAdditionalInformationXMLAsync(AuditionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
    Dim args As String = $"AuditionApplicant={AuditionApplicant.ToString}"
    Return Await GetObjectAsync(Of String)("AuditionApplicant/GetAuditionApplicantAdditionalInformationXMLAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetAuditionApplicantAuditionResultXMLAsync(AuditionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
    Dim args As String = $"AuditionApplicant={AuditionApplicant.ToString}"
    Return Await GetObjectAsync(Of String)("AuditionApplicant/GetAuditionApplicantAuditionResultXMLAsync", args, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function UpdateAuditionApplicantAsync(AuditionApplicantModel As AuditionApplicantModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim Result = Await UpdateAsync("AuditionApplicant", AuditionApplicantModel, UseMaster).ConfigureAwait(False)
    ' Success gates AcceptAllChanges, so a failed update leaves the model's tracked changes as
    ' they were rather than clearing them.
    If Result.Success Then AuditionApplicantModel.AcceptAllChanges()
    Return Result
  End Function
End Class
