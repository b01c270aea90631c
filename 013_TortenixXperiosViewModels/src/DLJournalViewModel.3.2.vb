' Exposes the journal's debtor lookup. The getter starts a background load when the Debtor id and
' the cached lookup disagree. The setter copies a new lookup's ID back into Debtor and flags the
' change. The display name is read through that lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel











































    Public Property Debtor_DebtorLK() As LKDebtorViewModel
        Get
            If Debtor = Nothing = False AndAlso (m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK?.ID <> Debtor) Then
                ' The getter does not wait for this task, so it returns whatever is cached at that
                ' moment.
                Task.Run(Async Function()
                             Await EnsureDebtor_DebtorLKLoadedAsync()
                         End Function)
            ElseIf Debtor = Nothing Then
                m_Debtor_DebtorLK = Nothing
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If (m_Debtor_DebtorLK Is Nothing = False AndAlso Debtor <> m_Debtor_DebtorLK.ID) Then
                Debtor = m_Debtor_DebtorLK.ID
                ' Attached items mark their parent collection modified instead of themselves.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set

    End Property

    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            ' Design mode returns a placeholder without touching the lookup, so no load starts.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)" Else Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property







End Class
