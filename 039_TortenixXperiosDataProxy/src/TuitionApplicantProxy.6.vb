' Wraps six TuitionApplicant server operations as awaitable methods. Each one builds a query
' string of name=value pairs from its arguments and passes it, with a fixed
' "TuitionApplicant/<Operation>" path, to the inherited GetModelListAsync, typed to that
' operation's model. The ServerModelListReplyContext is returned unchanged. No state is kept here,
' so the calls are independent and may be made in any order. ConfigureAwait(False) lets each
' continuation run without returning to the caller's synchronization context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function SelectWaitingListByVenueAsync(VenueContactID As Guid) As  Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByVenueModel))
        ' The Guid is interpolated in its default hyphenated text form, so it needs no escaping.
        Dim WebResult As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByVenueModel) = Await GetModelListAsync(Of TuitionApplicant_SelectWaitingListByVenueModel)("TuitionApplicant/SelectWaitingListByVenue", $"VenueContactID={VenueContactID}").ConfigureAwait(False)

        Return WebResult
    End Function


    Public Async Function SendConnectionRequestAsync() As  Task(Of ServerModelListReplyContext(Of TuitionApplicant_SendConnectionRequestModel))
        ' The empty query string reflects that this operation takes no arguments. A model list is
        ' still expected back.
        Dim WebResult As ServerModelListReplyContext(Of TuitionApplicant_SendConnectionRequestModel) = Await GetModelListAsync(Of TuitionApplicant_SendConnectionRequestModel)("TuitionApplicant/SendConnectionRequest", $"").ConfigureAwait(False)

        Return WebResult
    End Function


    Public Async Function SendTuitionOfferRemindersAsync() As  Task(Of ServerModelListReplyContext(Of TuitionApplicant_SendTuitionOfferRemindersModel))
        Dim WebResult As ServerModelListReplyContext(Of TuitionApplicant_SendTuitionOfferRemindersModel) = Await GetModelListAsync(Of TuitionApplicant_SendTuitionOfferRemindersModel)("TuitionApplicant/SendTuitionOfferReminders", $"").ConfigureAwait(False)

        Return WebResult
    End Function


    Public Async Function SetProgressedAssessmentLevelsAsync(TuitionApplicant As Guid) As  Task(Of ServerModelListReplyContext(Of TuitionApplicant_SetProgressedAssessmentLevelsModel))
        Dim WebResult As ServerModelListReplyContext(Of TuitionApplicant_SetProgressedAssessmentLevelsModel) = Await GetModelListAsync(Of TuitionApplicant_SetProgressedAssessmentLevelsModel)("TuitionApplicant/SetProgressedAssessmentLevels", $"TuitionApplicant={TuitionApplicant}").ConfigureAwait(False)

        Return WebResult
    End Function


    Public Async Function TransferPupilAsync(TuitionApplicant As Guid, NewActivityPlan As Guid, TransferDate As DateTime) As  Task(Of ServerModelListReplyContext(Of TuitionApplicant_TransferPupilModel))
        ' The pairs are joined with & in this fixed order. TransferDate is converted to UTC before
        ' formatting, and a value of Unspecified kind is treated as local time. The quoted
        ' literals keep the separators fixed whatever the culture, so the result always has
        ' three-digit milliseconds and a trailing Z.
        Dim WebResult As ServerModelListReplyContext(Of TuitionApplicant_TransferPupilModel) = Await GetModelListAsync(Of TuitionApplicant_TransferPupilModel)("TuitionApplicant/TransferPupil", $"TuitionApplicant={TuitionApplicant}&NewActivityPlan={NewActivityPlan}&TransferDate={TransferDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}").ConfigureAwait(False)

        Return WebResult
    End Function


    Public Async Function UpdateRequestConnectionAsync(TuitionApplicant As Guid) As  Task(Of ServerModelListReplyContext(Of TuitionApplicant_UpdateRequestConnectionModel))
        ' The reply is handed back without checking whether it reports success.
        Dim WebResult As ServerModelListReplyContext(Of TuitionApplicant_UpdateRequestConnectionModel) = Await GetModelListAsync(Of TuitionApplicant_UpdateRequestConnectionModel)("TuitionApplicant/UpdateRequestConnection", $"TuitionApplicant={TuitionApplicant}").ConfigureAwait(False)

        Return WebResult
    End Function


End Class
