Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel



    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task

        ' Loads the debtor lookup as the other activity view models do; a lookup already held for this Debtor is kept.
        If Me.Debtor Is Nothing Then Exit Function
        If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso Me.m_Debtor_DebtorLK.ID = Me.Debtor.Value Then Exit Function
        Dim oResponse As ServerLKModelReplyContext(Of LKDebtorModel) = Await New DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(Me.Debtor.Value)
        If Not oResponse.Success Then
            Call BaseViewModel.DisplayErrorMessage("Lookup Debtor", oResponse.ErrorContext, Nothing)
        Else
            Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = oResponse.Model}
            RaisePropertyChanged("Debtor_DebtorLK")
            Me.LookupPopulated("Debtor_DebtorLK")
        End If

    End Function



End Class
