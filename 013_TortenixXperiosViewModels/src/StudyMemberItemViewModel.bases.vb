' Saves a study member item through its proxy, with a before-update hook and an after-update hook
' around the save, and then queues the change for sync. SaveDataAsync stops at the first hook or
' update reply that fails and returns that reply. Only when all three succeed does it clear
' Modified and call UpdateLKDataAsync with the same proxy. UpdateLKDataAsync then sends either a
' rebuilt model or a delete by key, depending on the item's state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Returns a new reply without loading anything, so no linked tables are fetched for this item.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim lServerReply As ServerReplyContext

        ' Any reply whose Success is not True, from a hook or from the update, is returned
        ' unchanged and all later steps are skipped.
        lServerReply = Await Me.BeforeUpdateUserCodeAsync()
        If lServerReply.Success = True Then
            Dim lProxy As StudyMemberItemProxy
            lProxy = New StudyMemberItemProxy(Me.UseMaster, False)
            lServerReply = Await lProxy.UpdateStudyMemberItemModelAsync(Me.ItemModel)
            If lServerReply.Success = True Then
                'The ALWAYS returend updated version sohould not be re-applied. It breaks stuff.
                lServerReply = Await Me.AfterUpdateUserCodeAsync()

                If lServerReply.Success = True Then
                    Modified = False

                    ' The sync call's result is not checked, so lServerReply still holds the
                    ' after-hook reply that the caller receives.
                    Await UpdateLKDataAsync(lProxy)
                End If
            End If
        End If
        Return lServerReply
    End Function


    Public Async Function UpdateLKDataAsync(StudyMemberItemProxy As StudyMemberItemProxy) As Task

        ' Added-or-modified is checked first, so the deleted check applies only otherwise; if
        ' neither holds, nothing is sent.
        If Me.ItemModel.WasAddedOrModified() = True Then

            ' Copies the view model's current field values into a fresh model instead of sending
            ' ItemModel itself.
            Dim lSerialized = New StudyMemberItemModel With
                {
                                                            .StudyMemberItem = Me.StudyMemberItem,
                                                            .StudyMember = Me.StudyMember,
                                                            .StudyItem = Me.StudyItem,
                                                            .Narrative = Me.Narrative,
                                                            .Cost = Me.Cost,
                                                            .Bursary1 = Me.Bursary1,
                                                            .Bursary2 = Me.Bursary2,
                                                            .Bursary1Amt = Me.Bursary1Amt,
                                                            .Bursary2Amt = Me.Bursary2Amt,
                                                            .ActivityPlan = Me.ActivityPlan,
                                                            .Remission = Me.Remission,
                                                            .Subsidy = Me.Subsidy,
                                                            .DiscountDsc = Me.DiscountDsc,
                                                            .Discount = Me.Discount
                                                            }
            Await StudyMemberItemProxy.UpdateStudyMemberItemToSyncAsync(True, lSerialized)

        ElseIf Me.ItemModel.WasDeleted() = True Then
            ' Deletion sends only the StudyMemberItem key.
            Await StudyMemberItemProxy.DeleteStudyMemberItemToSyncAsync(True, Me.StudyMemberItem)
        End If

    End Function

End Class
