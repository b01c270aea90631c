Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class CardScheduleLineViewModel

    Public Property CardTransaction3_CardTransactionLK As LKCardTransactionViewModel
        Get
            If CardTransaction3 <> Guid.Empty AndAlso (m_CardTransaction3_CardTransactionLK Is Nothing OrElse m_CardTransaction3_CardTransactionLK.ID <> CardTransaction3) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsureCardTransaction3_CardTransactionLKLoaded()
                         End Function)
            End If
            Return m_CardTransaction3_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            m_CardTransaction3_CardTransactionLK = value
            If m_CardTransaction3_CardTransactionLK IsNot Nothing AndAlso CardTransaction3 <> m_CardTransaction3_CardTransactionLK.ID Then
                CardTransaction3 = m_CardTransaction3_CardTransactionLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
