' Loads the invoice item and, when first needed, its payment schedule lookup and lines, using
' PaymentScheduleLoaded so a successful load is not repeated; also filters list items by academic
' year.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

    Public Async Function LoadItemAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function


    ''' <summary>
    ''' Set once the invoice's payment schedule (and its lines) are in the collection.
    ''' </summary>
    Public Property PaymentScheduleLoaded As Boolean

    Public Async Function LoadPaymentScheduleLookupsAsync() As Task(Of ServerReplyContext)
        If Not PaymentScheduleLoaded Then
            ' Fetches only when a schedule id is set and that id is not yet in the collection;
            ' otherwise nothing loads and the flag stays False.
            If PaymentSchedule.HasValue AndAlso Not PaymentScheduleViewModelCollection.VmList.Any(Function(x) x.PaymentSchedule = PaymentSchedule) Then
                Dim result = Await PaymentScheduleViewModelCollection.GetLookupItemAsync(PaymentSchedule.Value)
                ' A failed fetch shows the error and returns that reply, leaving the flag False so
                ' a later call tries again.
                If result.Success = False Then
                    DisplayErrorMessage("LoadAsync Card Schedule", result.ErrorContext, True, Nothing)
                    Return result
                End If

                Await LoadPaymentScheduleLinesAsync()

                PaymentScheduleLoaded = True
            End If
        End If

        Return New ServerReplyContext()
    End Function




    ''' <summary>
    ''' DirectCast throws InvalidCastException for any item that does not implement
    ''' ILKAcademicYearTermViewModel.
    ''' </summary>
    Private Function FilterListItem(Of T As ILKBaseViewModel)(x As T) As Boolean
        Return DirectCast(x, ILKAcademicYearTermViewModel).AcademicYear = AcademicYear
    End Function
End Class
