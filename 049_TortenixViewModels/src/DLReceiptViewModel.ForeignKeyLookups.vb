Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class DLReceiptViewModel

    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            If Debtor <> Guid.Empty AndAlso (m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor) Then
                ' Loaded in the background; the record for a new key shows on a later read. Any
                ' exception the load throws is caught and shown as an error message.
                Task.Run(Async Function() As Task
                             Try
                                 Await EnsureDebtor_DebtorLKLoaded()
                             Catch ex As Exception
                                 BaseViewModel.DisplayErrorMessage("Lookup Debtor", ex)
                             End Try
                         End Function)
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then
                Debtor = m_Debtor_DebtorLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
