' Recalculates an invoice line by sending it to the calculation for its service type category, and
' each new call cancels any calculation still running. A shared cancellation source and lock let
' only the latest call finish and clear the busy flag. Results reach the caller through shown
' errors, the optional callback and the returned reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading
Imports SkiaSharp

Partial Public Class DLInvoiceLineViewModel


#Region "Properties"


#End Region

#Region "Constructor"


#End Region

#Region "Commands"
    <LocalCommand("Calculate")>
    Public Async Function Calculate(Optional ByVal onComplete As System.Action(Of ServerReplyContext) = Nothing) As Task(Of ServerReplyContext)
        Dim calculationToken As System.Threading.CancellationToken
        ' The source is swapped under the lock so two overlapping calls cannot cancel or dispose
        ' the same source twice.
        SyncLock _calculationLock
            If _calculationCts IsNot Nothing Then
                ' Cancelling the earlier source lets a quick second call take over from the first.
                _calculationCts.Cancel()
                _calculationCts.Dispose()
            End If
            _calculationCts = New System.Threading.CancellationTokenSource
            calculationToken = _calculationCts.Token
        End SyncLock

        Try
            Me.IsCalculating = True
            Dim reply As ServerReplyContext
            ' Categories are tested in this order and the first match wins.
            If ServiceTypeModel.IsTuitionServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Tuition_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsGroupServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Group_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsResourceHireServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Hire_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsAuditionServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Audition_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsEventServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Event_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsExamSessionServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.ExamSession_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsStudyMemberServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Study_CalculateValuesAsync(calculationToken)
            ElseIf ServiceTypeModel.IsPurchaseServiceType(Me.ServiceType_ServiceTypeCategory) Then
                reply = Await Me.Purchase_CalculateValuesAsync(calculationToken)
            Else
                BaseViewModel.DisplayErrorMessage("Calculate Fee", "The Service Type Category is not recognised", True)
                ' An unrecognised category yields a failed reply instead of throwing, so the
                ' error, modified and callback steps below still run.
                reply = New ServerReplyContext With {
                    .Success = False,
                    .ErrorContext = New ErrorContext With {.Message = "The Service Type Category is not recognised"}
                }
            End If
            If reply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Calculate", reply.ErrorContext, True, Nothing)
            End If
            ' The line is marked modified even when the reply failed.
            Me.Modified = True
            Me.ToolbarCoordinator.RefreshToolbarOnce()
            If onComplete IsNot Nothing Then onComplete(reply)
            Return reply
        Catch ex As OperationCanceledException
            ' A cancelled run returns Nothing and skips the callback, so callers must handle a
            ' null reply.
            Return Nothing
        Finally
            SyncLock _calculationLock
                ' A cancelled token means a newer call has taken over and owns the busy flag, so
                ' only the latest run resets it.
                If Not calculationToken.IsCancellationRequested Then Me.IsCalculating = False
            End SyncLock
        End Try
    End Function
#End Region


End Class
