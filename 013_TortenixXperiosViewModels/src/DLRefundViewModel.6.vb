' Fetches the lookup record for the current Debtor on demand, caches it, and notifies bindings of
' the lookup and its display name.
Imports Tortenix.Xperios.BusinessObjects
Imports Tortenix.Xperios.Core
Imports VelneNor.SDK.MISC

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel




    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        ' The cache is reused only while its ID matches Debtor, so changing Debtor forces a fresh
        ' fetch.
        If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso (Me.m_Debtor_DebtorLK.ID = Me.Debtor) Then Return
        Dim ItemReply = Await New Tortenix.Xperios.DataProxy.DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(Me.Debtor)
        If ItemReply.Success Then
            Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = ItemReply.Model}
            Me.RaisePropertyChanged("Debtor_DebtorLK")
            Me.RaisePropertyChanged("Debtor_DisplayName")
            Me.LookupPopulated("Debtor_DebtorLK")
        Else
            ' On failure the old cached lookup is kept.
            BaseViewModel.DisplayErrorMessage("Lookup Debtor", ItemReply.ErrorContext, Nothing)
        End If
    End Function


End Class
