' Builds query strings for looking up audition applicant records, either one by its own Guid or
' lists filtered by pupil, audition, booker, interest source or leave reason. Each method pairs
' its Guid with the dependants mask and sends them with a route name to the inherited GetAsync or
' GetListAsync helper. It passes UseMaster through unchanged and returns the reply context it gets
' back without inspecting it. These methods keep no fields of their own.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionApplicantProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Fetches a single applicant through GetAsync on the bare "AuditionApplicant" route, while the
  ''' list lookups below use GetListAsync with longer routes.
  ''' </summary>
  Public Async Function GetAuditionApplicantAsync(AuditionApplicant As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionApplicantModel))

    Dim ParameterString As String
    ' Guid formats in its default hyphenated form and the mask as a plain decimal, so a mask of 5
    ' gives "AuditionApplicant=<guid>&AuditionApplicantDependantsMask=5" with no further escaping.
    ParameterString = String.Format("AuditionApplicant={0}&AuditionApplicantDependantsMask={1}", AuditionApplicant, AuditionApplicantDependantsMask)
    Dim ReplyContext As ServerModelReplyContext(Of AuditionApplicantModel)
    ' ConfigureAwait(False) lets the rest of the method resume without the caller's
    ' synchronization context, so a caller that blocks on the returned task from a UI thread does
    ' not deadlock on this await.
    ReplyContext = Await GetAsync(Of AuditionApplicantModel)("AuditionApplicant", ParameterString, UseMaster).ConfigureAwait(False)
    Return ReplyContext
  End Function


  Public Async Function GetAuditionApplicantByPupilIDAsync(PupilID As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim ParameterString As String
    ParameterString = String.Format("PupilID={0}&AuditionApplicantDependantsMask={1}", PupilID, AuditionApplicantDependantsMask)
    Dim ReplyContext As ServerModelListReplyContext(Of AuditionApplicantModel)
    ' The route is a string literal that matches this method's name, so renaming the method leaves
    ' the route unchanged; the two must be kept in step by hand.
    ReplyContext = Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByPupilIDAsync", ParameterString, UseMaster).ConfigureAwait(False)
    Return ReplyContext
  End Function


  Public Async Function GetAuditionApplicantByAuditionAsync(Audition As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim ParameterString As String
    ParameterString = String.Format("Audition={0}&AuditionApplicantDependantsMask={1}", Audition, AuditionApplicantDependantsMask)
    Dim ReplyContext As ServerModelListReplyContext(Of AuditionApplicantModel)
    ' Same pattern as the pupil lookup, with only the key name and route differing.
    ReplyContext = Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByAuditionAsync", ParameterString, UseMaster).ConfigureAwait(False)
    Return ReplyContext
  End Function


  Public Async Function GetAuditionApplicantByBookerAsync(Booker As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim ParameterString As String
    ParameterString = String.Format("Booker={0}&AuditionApplicantDependantsMask={1}", Booker, AuditionApplicantDependantsMask)
    Dim ReplyContext As ServerModelListReplyContext(Of AuditionApplicantModel)
    ' Filters on Booker; the mask and UseMaster are forwarded exactly as given.
    ReplyContext = Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByBookerAsync", ParameterString, UseMaster).ConfigureAwait(False)
    Return ReplyContext
  End Function


  Public Async Function GetAuditionApplicantByInterestSourceAsync(InterestSource As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim ParameterString As String
    ParameterString = String.Format("InterestSource={0}&AuditionApplicantDependantsMask={1}", InterestSource, AuditionApplicantDependantsMask)
    Dim ReplyContext As ServerModelListReplyContext(Of AuditionApplicantModel)
    ' Filters on InterestSource using the same list helper and reply type.
    ReplyContext = Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByInterestSourceAsync", ParameterString, UseMaster).ConfigureAwait(False)
    Return ReplyContext
  End Function


  Public Async Function GetAuditionApplicantByLeaveReasonAsync(LeaveReason As Guid, AuditionApplicantDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim ParameterString As String
    ParameterString = String.Format("LeaveReason={0}&AuditionApplicantDependantsMask={1}", LeaveReason, AuditionApplicantDependantsMask)
    Dim ReplyContext As ServerModelListReplyContext(Of AuditionApplicantModel)
    ' Filters on LeaveReason; like every lookup here, the reply context is returned as received.
    ReplyContext = Await GetListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantByLeaveReasonAsync", ParameterString, UseMaster).ConfigureAwait(False)
    Return ReplyContext
  End Function

End Class
