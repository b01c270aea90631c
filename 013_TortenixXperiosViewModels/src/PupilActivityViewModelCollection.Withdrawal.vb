Imports Tortenix.Xperios.Core

''' <summary>
''' What the list's withdrawal (WithdrawalPupilActivityAsync) names of the list: the data server's
''' contact controller, the tuition applicants' folio and the reload after the server's change.
''' </summary>
Partial Public Class PupilActivityViewModelCollection

    ''' <summary>
    ''' The data server's controller of a contact's activities (WithdrawContactFromActivity).
    ''' </summary>
    Private ReadOnly Property ContactWebProxyController As String = "Contact"

    ''' <summary>
    ''' The folio of the list's tuition applicants: the postings made for them and the attendance of
    ''' their activities' sessions.
    ''' </summary>
    Public ReadOnly Property TuitionApplicantFolioItemViewModelCollection As New TuitionApplicantFolioItemViewModelCollection

    ''' <summary>
    ''' After a change the server made to one of the list's activities (Reply, its WebResult the
    ''' activity as stored): a failed reply is shown under the change's name; else the list's contact
    ''' activities are saved and its activities read again, so that its rows show the change.
    ''' ProspectusItemID names the tuition's prospectus item, which no list here shows.
    ''' </summary>
    Private Async Function SaveAndReloadContactActivityViewModelCollectionsAsync(Reply As ServerReplyContext, ProspectusItemID As Guid?, ChangeType As ContactActivityTypeEnum) As Task(Of ServerReplyContext)
        If Not Reply.Success Then
            DisplayErrorMessage(ChangeType.ToString, Reply.ErrorContext, True, Nothing)
            Return Reply
        End If
        If ContactActivityViewModelCollection IsNot Nothing Then
            Dim Saved = Await ContactActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.DL_Save)
            If Not Saved.Success Then
                DisplayErrorMessage(ChangeType.ToString, Saved.ErrorContext, True, Nothing)
                Return Saved
            End If
        End If
        Await RefetchCollection(False)
        Return Reply
    End Function

End Class
