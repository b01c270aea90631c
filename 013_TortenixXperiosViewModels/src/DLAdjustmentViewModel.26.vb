' Handles the commands and saving for DLAdjustmentViewModel. Commands go to the base class first,
' and only ones it leaves unprocessed are dispatched here by their string value. Saving runs a
' before-update hook, a proxy update of ItemModel and an after-update hook in sequence.
Option Strict On
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLAdjustmentViewModel

    Public Overrides Async Function ProcessCommandAsync(parameter As Object) As Task(Of CommandReplyContext)
        Dim reply As CommandReplyContext = Await MyBase.ProcessCommandAsync(parameter)
        ' A reply the base class already processed is returned unchanged, so no local case runs
        ' for that command.
        If reply.CommandProcessed Then
            Return reply
        End If

        Select Case CStr(parameter)
            Case "RemoveDiscountCodeID"
                ' The discount ID and amount are cleared together, and the visibility change is
                ' raised here because no property is set for it.
                DiscountCodeID = Nothing
                DiscountCodeAmt = 0
                RaisePropertyChanged("DiscountCodeID_Visible")
            Case "Reject"
                reply = Await RejectAuthoriseCreditAsync()
            Case "Authorise"
                reply = Await AuthoriseCreditAsync()
            Case Else
                reply = Await MyBase.ProcessCommandAsync(parameter)
        End Select

        Return reply
    End Function

    Public Async Function LoadItemAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function



    Public Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        ' Nothing is fetched; a new default reply is wrapped in a completed task.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Async Function UpdateAsync() As Task(Of ServerReplyContext)
        ' Each stage runs only if the previous reply succeeded, so the reply returned comes from
        ' the last stage that ran.
        Dim reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If reply.Success Then
            Dim proxy As New DLAdjustmentProxy(UseMaster, False)
            reply = Await proxy.UpdateDLAdjustmentModelAsync(ItemModel)
            If reply.Success Then
                reply = Await AfterUpdateUserCodeAsync()
                If reply.Success Then
                    ' Modified is cleared only after all three stages succeed. The same proxy is
                    ' then reused for the lookup update, whose result does not change the reply.
                    Modified = False
                    Await UpdateLKDataAsync(proxy)
                End If
            End If
        End If

        Return reply
    End Function

End Class
