' Lazily creates and loads this schedule's line collection, then tells bindings that the scheduled
' value and its formatted text may have changed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Coll: PaymentScheduleLineCollection "

    Public Async Function LoadLookupPaymentScheduleLinesAsync() As Task(Of ServerReplyContext)

        ' The collection is built only on the first call, so later calls skip loading and return a
        ' new reply context.
        If Me.PaymentScheduleLineViewModelCollection Is Nothing Then
            Me.PaymentScheduleLineViewModelCollection = New PaymentScheduleLineViewModelCollection(Me.ParentCollection.RootViewModel, Me, True)

            Dim reply = Await Me.PaymentScheduleLineViewModelCollection.LoadLookupPaymentScheduleLinesAsync(Me.PaymentSchedule)

            ' Change notices are raised only after a successful load, and a failed reply is passed
            ' back to the caller unchanged.
            If (reply.Success = True) Then
                Me.RaisePropertyChanged("ScheduledValue")
                Me.RaisePropertyChanged("ScheduledValue_Formatted")
            Else
                Return reply
            End If
        End If

        Return New ServerReplyContext
    End Function

#End Region

End Class
