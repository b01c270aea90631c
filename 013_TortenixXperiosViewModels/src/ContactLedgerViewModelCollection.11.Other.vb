Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.Core.Utility
Imports VelneNor.SDKCore
Imports System.Net.Mail
Partial Public Class ContactLedgerViewModelCollection
    Private Async Function PrepareHireRecalculateAsync(DLInvoiceViewModel As DLInvoiceViewModel, DLInvoiceLineViewModel As DLInvoiceLineViewModel) As Task(Of ServerReplyContext)
        'Call update on parent global ledger DL line - flag as processed
        Me.ParentLedgerViewModel.ContactLedgerModel.UpdateDeliveryInvoiceLine(DLInvoiceLineViewModel, smgGlobal)

        'Get current activity, post HH charges
        Dim PupilActivityList As ServerObjectReplyContext(Of IPupilActivityViewModel) = Await RootViewModel.PupilEventsViewModelCollection.CurrentCollection.GetActivitiesAsync(DLInvoiceViewModel.PupilEventsViewModel.PupilEventID)
        Dim PupilActivityViewModel As IPupilActivityViewModel = Nothing

        If PupilActivityList.NoError Then
            ' The first PostHireCharge activity is used. If the list call fails or none is found,
            ' PupilActivityViewModel stays Nothing and no repost happens.
            For Each PAViewModel As PupilActivityViewModel In PupilActivityList.ViewModelList
                If PAViewModel.ActivityActionTypeEnum = ActivityActionTypeEnum.PostHireCharge Then
                    PupilActivityViewModel = PAViewModel
                    Exit For 'pupil event can normally only have one hire post
                End If
            Next
        End If

        'Repost post progress payment to re-calculate VAT components
        Dim RecalculatePost As Boolean
        RecalculatePost = Await DLInvoiceViewModel.ShouldRecalculateHireProgress(PupilActivityViewModel, DLInvoiceLineViewModel)

        If RecalculatePost AndAlso Not PupilActivityViewModel Is Nothing Then
            ' HireCompleted picks the allocation mode, and the restore post below uses the same
            ' rule.
            Dim reversePL As AllocationMode = If(PupilActivityViewModel.HireCompleted, AllocationMode.smaHireCompleted, AllocationMode.smaExactValue)
            ' The reversal is the negated net charge, so 120.00 posts as -120.00. A zero charge
            ' skips both posts.
            Dim reverseValue As Decimal = -PupilActivityViewModel.ToProcessNetCharge
            If PupilActivityViewModel.PostHireCharge AndAlso reverseValue <> 0 AndAlso reversePL <> AllocationMode.smaNotSet Then
                Dim postDescription As String = "REV " & PupilActivityViewModel.ActivityDate.ToString("dd-MM-yyyy")
                Dim retID As Integer
                Dim postResult = Me.ParentLedgerViewModel.ContactLedgerModel.PostActivity(PupilActivityViewModel, postDescription, reversePL, reverseValue, retID)

                If postResult.ErrorMessage = "" Then
                    Dim restorePL As AllocationMode = If(PupilActivityViewModel.HireCompleted, AllocationMode.smaHireCompleted, AllocationMode.smaExactValue)

                    ' The second post uses zero value and the reversal's retID. It runs only when
                    ' the reversal reported no error.
                    Dim restoreResult = Me.ParentLedgerViewModel.ContactLedgerModel.PostActivity(PupilActivityViewModel, "", restorePL, 0, retID)

                    If restoreResult.ErrorMessage = "" Then
                        PupilActivityViewModel.ReloadChildrenCollections()

                        PupilActivityViewModel.PostRetainedUnrefreshedLedger = Me.ParentLedgerViewModel.ContactLedgerModel.GetRetainedUnrefreshedLedger(True)
                        UpdatePupilActivity(PupilActivityViewModel)
                    Else
                        Return New ServerReplyContext(restoreResult, "Post Hire Activity", "")
                    End If
                Else
                    Dim AllocationString As String = Utility.SplitResourceString(PL_ALLOCATIONS, BL_FIBREID, QPL_MANUAL, Nothing)
                    Dim PLString As String = Utility.GetStringListItemRef(AllocationString, reversePL)

                    ' This server message is matched case-insensitively and reworded with the
                    ' amount and allocation name. Any other error returns straight away.
                    If postResult.ErrorMessage.ToLower = "you have no unallocated value" Then
                        postResult.SetError("Post Hire Activity", "There is insufficient unallocated value to unpost ledger charge of " & reverseValue.ToString("C") & " to " & PLString & " for this activity", "")
                    Else
                        Return New ServerReplyContext(postResult, "Post Hire Activity", "")
                    End If
                End If
            End If
        End If

        Return New ServerReplyContext()
    End Function

End Class
