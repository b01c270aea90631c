' Runs one batch job for the "StartProcess" command and passes every other command to the base
' dialog handler. The job is chosen by the first true option flag, in a fixed priority order, and
' is awaited before the method replies.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' The command parameter is converted to String with CType. A Nothing parameter becomes a
        ' Nothing string, which matches no Case and reaches Case Else.
        Select Case CType(Param, String)
            Case "StartProcess"
                ' Only the first true flag runs its job. For example, with both
                ' CalculateParentInvoice and RaiseParentInvoice set, only the calculation runs, so
                ' reordering these branches changes which job wins.
                If CalculateParentInvoice Then
                    Await ProcessParentInvoiceCalculateAsync()
                ElseIf RaiseParentInvoice Then
                    Await ProcessParentInvoiceRaiseAsync()
                ElseIf CalculateSchoolInvoice Then
                    Await ProcessSchoolInvoiceCalculateAsync()
                ElseIf RaiseSchoolInvoice Then
                    Await ProcessSchoolInvoiceRaiseAsync()
                ElseIf DiariseWholeYear Then
                    Await ProcessRediariseAsync()
                ElseIf SendReminderNotifications Then
                    Await ProcessDebtorReminderNotificationsAsync()
                ElseIf RunAutoCredits Then
                    Await ProcessAutoCreditsAsync()
                ElseIf RunConsultationEventSessionNotifications Then
                    Await ProcessConsultationEventSessionNotificationsAsync()
                ElseIf ProcessAbsenceNotifications Then
                    Await ProcessAbsenceNotificationsAsync()
                ElseIf RunTuitionProgression Then
                    Await ProcessTuitionProgressionAsync()
                ElseIf RunGroupMemberProgression Then
                    Await ProcessGroupMemberProgressionAsync()
                ElseIf RunPupilHireProgression Then
                    Await ProcessPupilHireProgressionAsync()
                ElseIf RunSchoolHireProgression Then
                    Await ProcessSchoolHireProgressionAsync()
                ElseIf UpdateActivityImages Then
                    Await UpdateActivityImageAsync()
                ElseIf UpdateResourceGroupImages Then
                    Await UpdateResourceGroupImageAsync()
                ElseIf UpdateGroupImages Then
                    Await UpdateGroupImageAsync()
                ElseIf TransferImages Then
                    Await TransferBlobsAsync()
                End If

                ' Success is returned even when no flag was set and nothing ran. An exception from
                ' an awaited job propagates instead of producing a reply.
                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function

End Class
