' Exposes the invoice's debtor as a lookup view model kept in step with the Debtor ID, plus a
' display name read through it. Reading the lookup may start a background load when no lookup is
' cached or its ID differs from Debtor; assigning a lookup writes its ID back and flags a
' modification.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "AcademicYearTerm. Props"









































#End Region

#Region "Debtor. Props"


    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            If Me.Debtor <> Nothing Then
                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Me.Debtor Then
                    ' The load is not awaited, so the getter returns the current cached value,
                    ' possibly Nothing or stale, at once.
                    Task.Run(Async Function() As Task
                                 Await EnsureDebtor_DebtorLKLoadedAsync()
                             End Function)
                End If
            Else
                m_Debtor_DebtorLK = Nothing
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            m_Debtor_DebtorLK = value
            If Me.m_Debtor_DebtorLK IsNot Nothing Then
                If Me.Debtor <> Me.m_Debtor_DebtorLK.ID Then
                    Me.Debtor = Me.m_Debtor_DebtorLK.ID
                    ' An attached item flags its parent collection as modified instead of itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing until a lookup is cached.
            Return (Debtor_DebtorLK?.DisplayName)
        End Get
    End Property









#End Region

End Class
