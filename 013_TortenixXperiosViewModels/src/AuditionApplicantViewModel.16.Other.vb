Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel
                ' Content loads only when the flag changes to True. Task.Run lets the setter
                ' return before the load finishes, and collapsing does not stop a load already
                ' started.
                If value = True Then Task.Run(Sub() AuditionApplicantsCollection.LoadContentForSubsidy(Me))
    Private Async Function LoadLKAuditionApplicantItemsAsync() As Task(Of ServerReplyContext)
        logger.Debug("LoadEventActivityLookupAsync Started")

        ' Without a lookup nothing is fetched and no sibling list is built. A new
        ' ServerReplyContext is returned instead.
        If LKAuditionApplicantViewModel Is Nothing Then
            Return New ServerReplyContext
        Else
            Dim dataprovider As Client.XperiosClient = New Client.XperiosClient()
            ' SubsidyID and the sibling list are applied only when the fetch reports Ok. Any
            ' other status is returned as is, and SiblingList keeps its previous value.
            Dim serverReply = Await dataprovider.GetServerObjectAsync(LKAuditionApplicantViewModel, Tortenix.Xperios.Core.ServerObjectCommandEnum.GetActivityItem)
            If serverReply.Status = ServerReplyCodeEnum.Ok Then
                ' This runs after the fetch, so the lookup ends up holding this view model's
                ' SubsidyID.
                LKAuditionApplicantViewModel.SetValue("SubsidyID", SubsidyID)
                ' Applicants without a lookup or without a sibling group are skipped. This
                ' applicant is excluded by comparing AuditionApplicantID with ActivityID.
                ' Names keep collection order, including duplicates. No match gives an empty
                ' list, not Nothing.
                Dim siblingQuery = From sItem In AduitionApplicantCollection
                                   Where sItem.LKAuditionApplicantViewModel IsNot Nothing
                                   Where sItem.LKAuditionApplicantViewModel.SiblingID IsNot Nothing
                                   Where sItem.LKAuditionApplicantViewModel.AuditionApplicantID <> ActivityID
                                   Where sItem.LKAuditionApplicantViewModel.SiblingID = LKAuditionApplicantViewModel.SiblingID
                                   Select sItem.LKAuditionApplicantViewModel.SiblingDsc

                LKAuditionApplicantViewModel.SiblingList = siblingQuery.ToList
            End If
            Return serverReply
        End If
    End Function

    ' ---------------------------
    ' OVERRIDE FOR EVENTACTIVITY 
    ' -----------------------------
    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The applicant lookup loads only after the base item loaded with Ok. On failure the
        ' base reply goes back unchanged. On success the caller sees the lookup fetch's status
        ' instead.
        Dim serverReply As ServerReplyContext = Await MyBase.EnsurePupilActivityItemLoadedAsync()
        If serverReply.Status = ServerReplyCodeEnum.Ok Then
            Dim serverReply2 = Await LoadLKAuditionApplicantItemsAsync()
            Return serverReply2
        Else
            Return serverReply
        End If
    End Function

End Class
