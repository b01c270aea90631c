' Each public method formats one Guid into a single "Name=value" request string and passes it,
' with a fixed "EventDelegate/…" route, to the inherited GetModelListAsync. It then returns that
' call's reply context unchanged. The methods keep no fields of their own and do not depend on
' each other. Every await uses ConfigureAwait(False), so the method's continuation does not resume
' on the caller's synchronization context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy



    ''' <summary>
    ''' The key name and the route are both literals, so renaming the parameter changes neither of
    ''' them.
    ''' </summary>
    Public Async Function GetEventDelegateModelListByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' The Guid formats in its default hyphenated form. For example, "LeaveReason=" (12)
        ' plus 36 Guid characters gives 48 characters.
        ' The other By… lookups build their strings the same way.
        Dim strREQ_Into As String = String.Format("LeaveReason={0}",
                                                  LeaveReason)

        ' Nothing runs after the await except returning its result, so leaving the caller's
        ' context causes no problem here.
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByLeaveReason",
                                                strREQ_Into).ConfigureAwait(False)

    End Function

    Public Async Function GetEventDelegateModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' For example, "AdditionalInformationForm=" is 26 characters, so with the 36-character
        ' Guid the request string is 62 characters long.
        Dim strREQ_Into As String = String.Format("AdditionalInformationForm={0}",
                                                  AdditionalInformationForm)

        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByAdditionalInformationForm",
                                                strREQ_Into).ConfigureAwait(False)

    End Function


    Public Async Function SelectByEventAsync(EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectByEventModel))

        ' The route and reply model differ from the By… lookups.
        Dim strREQ_Into As String = String.Format("EventID={0}",
                                                  EventID)

        ' The type argument must match the function's declared return type of
        ' ServerModelListReplyContext(Of EventDelegate_SelectByEventModel), or the code does not
        ' compile.
        Return Await GetModelListAsync(Of EventDelegate_SelectByEventModel)("EventDelegate/SelectByEvent",
                                                strREQ_Into).ConfigureAwait(False)

    End Function

    Public Async Function GetEventDelegateModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' For example, "PupilID=" is 8 characters, so the full string is 44 characters.
        Dim strREQ_Into As String = String.Format("PupilID={0}",
                                                  PupilID)

        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByPupilID",
                                                strREQ_Into).ConfigureAwait(False)

    End Function

    Public Async Function GetEventDelegateModelListByRemissionAsync(Remission As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' For example, "Remission=" is 10 characters, so the full string is 46 characters.
        Dim strREQ_Into As String = String.Format("Remission={0}",
                                                  Remission)

        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByRemission",
                                                strREQ_Into).ConfigureAwait(False)

    End Function

    Public Async Function GetEventDelegateModelListBySubsidyAsync(Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' The key text "Subsidy" and the route suffix are separate literals, so editing one leaves
        ' the other as it was.
        Dim strREQ_Into As String = String.Format("Subsidy={0}",
                                                  Subsidy)

        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListBySubsidy",
                                                strREQ_Into).ConfigureAwait(False)

    End Function

    Public Async Function GetEventDelegateModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        ' The key is written as "VATCode", and its casing comes from this literal, not from the
        ' parameter name.
        Dim strREQ_Into As String = String.Format("VATCode={0}",
                                                  VATCode)

        ' This route follows the same GetEventDelegateModelListBy pattern as the other lookups
        ' that return EventDelegateModel.
        Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByVATCode",
                                                strREQ_Into).ConfigureAwait(False)

    End Function
End Class
