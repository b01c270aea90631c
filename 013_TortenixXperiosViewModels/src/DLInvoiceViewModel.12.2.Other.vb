Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLInvoiceViewModel
    Public Overrides Async Function RefreshAsync(DependantsMask As Integer) As Task(Of ServerReplyContext)
        ' Re-fetches the current TransID with the given mask.
        Return Await Me.GetItemAsync(Me.TransID, DependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Integer, DependantsMask As Integer) As Task(Of ServerReplyContext)
        ' The mask is stored before the update check and is passed to the server fetch.
        Me.IncludeDependantsMask = DependantsMask

        ' When no update is required, nothing is fetched and an empty success reply is returned.
        If Not Await Me.UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only when the view model has no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Me.BeforeGetItem()
        ' A successful reply with no model is turned into a failure carrying a "not found"
        ' message, so callers only need to check Success.
        Dim ModelReply As ServerModelReplyContext(Of DLInvoiceModel) = Await (New DLInvoiceProxy(Me.UseMaster, False).GetDLInvoiceAsync(ID, Me.IncludeDependantsMask))
        If ModelReply.Success Then
            If ModelReply.Model Is Nothing Then
                ' Result information is cleared so only the error reaches the caller.
                ModelReply.ResultInformation = ""
                ModelReply.Success = False
                ModelReply.ErrorContext = New ErrorContext(String.Format("DLInvoice with ID {0} not found", ID))
                Return ModelReply.ToServerReplyContext
            Else
                Me.ItemModel = ModelReply.Model

                'Add any Asyncronous Loading below this comment


                Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync()

                ' Cleared last, after linked tables and AfterGetItemAsync, so values set while
                ' loading do not leave the item marked as modified.
                Me.Modified = False
            End If
        End If

        Return ModelReply.ToServerReplyContext

    End Function

    Public Overloads Async Function LoadPaymentScheduleAsync() As Task(Of ServerReplyContext)
        If Not Me.PaymentScheduleLoaded Then
            ' Skips the server lookup when the schedule is already in the collection.
            If PaymentSchedule IsNot Nothing AndAlso Not PaymentScheduleViewModelCollection.VmList.Any(Function(x) x.ID = PaymentSchedule) Then

                Dim CardSchedulReply As ServerObjectReplyContext(Of PaymentScheduleViewModel) = Await PaymentScheduleViewModelCollection.GetLookupItemAsync(PaymentSchedule)
                If Not CardSchedulReply.Success Then
                    DisplayErrorMessage("LoadAsync Card Schedule", CardSchedulReply.ErrorContext)
                    Return CardSchedulReply
                End If

                Dim PaymentScheduleLinesLoadReply As ServerReplyContext = Await LoadPaymentScheduleLinesAsync(Me.RelatedPaymentSchedule)

                ' Set only on this path; with no schedule, or one already in the collection, the
                ' check runs again on every call.
                Me.PaymentScheduleLoaded = True
            End If
        End If

        Return New ServerReplyContext
    End Function

End Class
