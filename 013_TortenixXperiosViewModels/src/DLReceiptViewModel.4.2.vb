' Exposes the debtor key as a lookup view-model: the getter starts a background load when the
' cached lookup no longer matches Debtor, and the setter writes the lookup's ID back into Debtor.
Imports HtmlAgilityPack
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLReceiptViewModel




















































































    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get

            If Debtor <> Nothing Then

                If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then

                    ' The load is not awaited, so this call returns the currently cached value,
                    ' possibly Nothing, before EnsureDebtor_DebtorLKLoadedAsync finishes.
                    Call Task.Run(Async Function()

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

            ' Assigning Nothing only clears the cache and leaves Debtor unchanged; a lookup whose
            ' ID already equals Debtor sets no Modified flag.
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Debtor <> m_Debtor_DebtorLK.ID Then

                Debtor = m_Debtor_DebtorLK.ID

                ' An attached item records the change on ParentCollection rather than on itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Gives Nothing while the lookup is unset or still loading.
            Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property












End Class
