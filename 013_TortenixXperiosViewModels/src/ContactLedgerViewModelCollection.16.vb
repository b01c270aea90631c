' Posts invoices, adjustments, reallocations and refunds entered in flyin panels. Each handler
' returns at once while the parameter object's UpdateInProgress flag is set, sets that flag for
' the post and clears it afterwards, so repeated commands are ignored. On success each handler
' closes the flyin panel. Only the invoice and adjustment handlers show an error message on
' failure.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection, IExcelViewModel


    Private Async Function PostDLInvoiceAsyncFunction(parameters As PostTransactionViewModel) As Task
        If parameters.UpdateInProgress = True Then Return

        ' Validation runs before UpdateInProgress is set, so a rejected form can be corrected and
        ' submitted again.
        If parameters.PostDLInvoiceViewModel.InvoiceHeading = "" Then
            DisplayErrorMessage("Post Invoice", "Please enter an Invoice Heading", True)
            Return
        End If

        ' An academic term is required only for invoice type 2; other types may post without one.
        If (parameters.PostDLInvoiceViewModel.InvoiceType = 2) AndAlso (Not parameters.PostDLInvoiceViewModel.AcademicYearTerm.HasValue) Then
            DisplayErrorMessage("Post Invoice", "Please select an Academic Term", True)
            Return
        End If

        parameters.UpdateInProgress = True
        ' The form switches to view mode before posting and is not switched back here, even when
        ' the post fails.
        parameters.PostDLInvoiceViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        Dim loadResponse = Await PostDLInvoiceAsync(parameters)
        If loadResponse.Success = True Then
            Me.DisplayContainerViewModel.FlyinPanelShow = False
        Else
            DisplayErrorMessage("Post Invoice", loadResponse.ErrorContext, True, Nothing)
        End If

        parameters.UpdateInProgress = False

    End Function

    Private Async Function PostDLAdjustmentFunction(parameters As PostDLAdjustmentViewModel) As Task
        If parameters.UpdateInProgress = True Then Return
        parameters.ShowAdjustmentDetails = False
        ' The post and both flag changes run inside this screen-update scope, which ends with the
        ' Using block.
        Using New UnitOfScreenUpdate(parameters, "Processing Adjustment", 1, 2)
            parameters.UpdateInProgress = True
            Dim loadResponse = Await PostDLAdjustmentAsync(parameters.DLAdjustmentViewModel)
            If loadResponse.Success = True Then
                Me.DisplayContainerViewModel.FlyinPanelShow = False
            Else
                DisplayErrorMessage("Post Adjustment", loadResponse.ErrorContext, True, Nothing)
            End If
            parameters.UpdateInProgress = False
        End Using
    End Function

    ''' <summary>
    ''' Failures are not reported here; the panel simply stays open.
    ''' </summary>
    Private Async Function PostReallocationFunction(parameters As PostTransactionViewModel) As Task
        If parameters.UpdateInProgress = True Then Return
        parameters.UpdateInProgress = True
        Dim loadResponse = Await PostReallocationAsync(parameters)
        If loadResponse.Success = True Then
            Me.DisplayContainerViewModel.FlyinPanelShow = False
        End If
        parameters.UpdateInProgress = False
    End Function

    ''' <summary>
    ''' Runs synchronously: the separately passed refund is posted with the narrative, date and
    ''' value taken from the panel.
    ''' </summary>
    Private Sub PostDLRefundFunction(parameters As PostDLRefundViewModel, refund As DLRefundViewModel)
        If Not parameters.UpdateInProgress Then
            parameters.UpdateInProgress = True
            If PostDLRefund(refund, parameters.Narrative, parameters.TransDate, parameters.RefundValue).Success Then
                Me.DisplayContainerViewModel.FlyinPanelShow = False
            End If
            parameters.UpdateInProgress = False
        End If
    End Sub

End Class
