' Triggers server-side debtor jobs: each method posts one fixed "Debtor/..." route with a single
' InTestMode flag through the inherited PostAsync and returns the ServerReplyContext unchanged.
' The methods share no state, and nothing here enforces an order between jobs, so any sequencing
' is up to the caller.
Imports Tortenix.Xperios.Core

Partial Public Class DebtorProxy
   Inherits TortenixBaseProxy

   Public Async Function RaiseIndividualInvoicesAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      ' Interpolating the Boolean gives "True" or "False", so passing True builds
      ' "InTestMode=True". Every method below builds its parameter string the same way.
      Dim Params = $"InTestMode={InTestMode}"
      ' ConfigureAwait(False) lets the rest of the method run on any thread instead of the
      ' captured context.
      Return Await PostAsync("Debtor/RaiseIndividualInvoices", Params).ConfigureAwait(False)
   End Function

   Public Async Function RaiseSchoolInvoicesAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      Return Await PostAsync("Debtor/RaiseSchoolInvoices", Params).ConfigureAwait(False)
   End Function

   Public Async Function CalculateSchoolInvoicesAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      Return Await PostAsync("Debtor/CalculateSchoolInvoices", Params).ConfigureAwait(False)
   End Function

   Public Async Function CreateCreditsForUnfulfilledDiaryAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      Return Await PostAsync("Debtor/CreateCreditsForUnfulfilledDiary", Params).ConfigureAwait(False)
   End Function

   Public Async Function RunPay360ReconciliationAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      Return Await PostAsync("Debtor/RunPay360Reconciliation", Params).ConfigureAwait(False)
   End Function

   Public Async Function ProcessAbsenceNotificationsAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      Return Await PostAsync("Debtor/ProcessAbsenceNotifications", Params).ConfigureAwait(False)
   End Function

   Public Async Function RunUKGovPayDailyCheckAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      Return Await PostAsync("Debtor/RunUKGovPayDailyCheck", Params).ConfigureAwait(False)
   End Function

   Public Async Function RunStripeDailyCheckAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
      Dim Params = $"InTestMode={InTestMode}"
      ' Like the methods above, this does not check the reply, so callers must inspect the
      ' returned ServerReplyContext themselves.
      Return Await PostAsync("Debtor/RunStripeDailyCheck", Params).ConfigureAwait(False)
   End Function

End Class
