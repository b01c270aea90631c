' Turns command names from the view into actions on one issue: preparing and leaving edit mode,
' closing, changing status, and handing anything else to the base class. Editing first makes sure
' the item is loaded, then selects each lookup entry whose ID matches the issue's stored value.
' Closing runs in one of two ways: an assistance manager closes at once, while any other user must
' first give a rating. That rating is held in tmpIssueRating between the "CloseIssue" command and
' the "ConfirmRatingClose" or "CancelRatingClose" commands.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Public Methods "

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' Commands arrive as objects and are matched by their text.
        Select Case Param.ToString

            Case "EditIssue"
                Dim tmpEnsureItemLoadedReplyCtx As ServerReplyContext = Await Me.EnsureItemLoadedAsync
                ' The selection is only changed when a classification is set, so an empty value
                ' leaves any earlier selection as it was.
                If Me.IssueClassification.HasValue Then
                    Me.SelectedIssueClassificationLK = Me.AvailableIssueClassificationLK.Where(Function(p) p.ID = Me.IssueClassification).FirstOrDefault
                End If
                Me.SelectedIssueSeverityLK = Me.IssueSeverityLK.Where(Function(p) p.ID = Me.IssueSeverity).FirstOrDefault
                Me.SelectedIssueAreaLK = Me.IssueAreaLK.Where(Function(p) p.ID = Me.IssueArea).FirstOrDefault
                If Me.IssueTeam.HasValue Then
                    Me.SelectedIssueTeamLK = Me.IssueTeamLK.Where(Function(p) p.ID = Me.IssueTeam).FirstOrDefault
                End If
                ' A stored contact ID ticks the allocate box and picks that user from the selected
                ' team's member list; without one, both are cleared.
                If Me.AllocatedToContactID.HasValue Then
                    Me.AllocateToTeamMember_Checked = True
                    Me.SelectedIssueTeamMemberLK = Me.SelectedIssueTeamLK.LKIssueTeamMemberViewModelList.Where(Function(p) p.UserID = Me.AllocatedToContactID).FirstOrDefault
                Else
                    Me.AllocateToTeamMember_Checked = False
                    Me.SelectedIssueTeamMemberLK = Nothing
                End If

                Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                Return New CommandReplyContext(True)
            Case "ConfirmEdit"
                Await Me.ConfirmEditAsync
                Return New CommandReplyContext(True)
            Case "CancelEdit"
                Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
                ' Reloading from the server throws away any unsaved edits.
                Await Me.GetItemAsync()
                Return New CommandReplyContext(True)
            Case "CloseIssue"
                If Me.ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager Then
                    Await Me.CloseIssueAsync

                Else
                    ' The rating is reset so that confirming without picking stars is refused
                    ' below.
                    Me.tmpIssueRating = 0.0
                    Me.CloseIssueRating_Visible = True
                    'Nothing to do until the user provides a rating

                End If
                Return New CommandReplyContext(True)

            Case "ResolveIssue", "AwaitingRelease", "FeatureRequest", "Indevelopment", "ToHelpDesk", "ConsultationRequired", "AwaitingDevelopment"
                ' The command name itself is passed on, so it selects the new status.
                Await Me.ChangeIssueStatusAsync(Param)
                Return New CommandReplyContext(True)
            Case "ConfirmRatingClose"
                ' Zero means no rating has been given, so the close is held back.
                If Me.tmpIssueRating = 0 Then
                    BaseViewModel.DisplayMessage("Rating", "Please hover over the Stars and supply a rating to help us improve our service")
                    Return New CommandReplyContext(True)
                End If
                Me.Rating = Me.tmpIssueRating
                Await Me.CloseIssueAsync
                Return New CommandReplyContext(True)
            Case "CancelRatingClose"
                Me.CloseIssueRating_Visible = False
                Me.tmpIssueRating = 0
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' A fetch happens only when no model is held yet; otherwise an empty reply is
            ' returned.
            Return Await Me.GetItemAsync()
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The fetch is always keyed by this issue's IssueID.
        Return Await MyBase.GetItemAsync(Me.IssueID, IncludeDependantsMask)
    End Function
#End Region

End Class
