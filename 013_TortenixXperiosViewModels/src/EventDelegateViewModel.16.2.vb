Imports Tortenix.Core
Imports Tortenix.Core.Module
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel





    ''' <summary>
    ''' DLInvoice associated with the TransID
    ''' </summary>
    ''' <returns></returns>
    Public Property DepositInvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get

            If Me.DepositInvoiceTransID Is Nothing Then
                ' A getter with a side effect: clearing the key also drops the cached lookup. A
                ' lookup assigned while the key is Nothing is therefore lost on the next read.
                m_DepositInvoiceTransID_DLInvoiceLK = Nothing
            Else
                ' The cached lookup counts as stale when it is missing or its ID no longer matches
                ' DepositInvoiceTransID. The reload runs on a background task and is not awaited,
                ' so this getter returns the instance as it stands. Callers can read the previous
                ' invoice's values until the load completes.
                If m_DepositInvoiceTransID_DLInvoiceLK Is Nothing OrElse m_DepositInvoiceTransID_DLInvoiceLK.ID <> DepositInvoiceTransID Then
                    Task.Run(async Function() As Task
                                 Dim LK As New LKDLInvoiceViewModel
                                 If (Await LK.EnsureItemLoadedAsync(DepositInvoiceTransID.Value)).Success Then DepositInvoiceTransID_DLInvoiceLK = LK
                             End Function)
                End If
            End If
            Return m_DepositInvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Assigning Nothing only clears the cached lookup. The key and the Modified flags are
            ' left unchanged.
            m_DepositInvoiceTransID_DLInvoiceLK = value
            If m_DepositInvoiceTransID_DLInvoiceLK IsNot Nothing Then
                ' A Nothing key compared with <> gives Nothing rather than True, so the explicit
                ' Is Nothing test is what makes a first assignment copy the lookup's ID into the
                ' key.
                If DepositInvoiceTransID <> m_DepositInvoiceTransID_DLInvoiceLK.ID OrElse DepositInvoiceTransID Is Nothing Then 'Set the Key if it is not equal
                    DepositInvoiceTransID = m_DepositInvoiceTransID_DLInvoiceLK.ID
                    ' When attached, the change is recorded on the owning collection rather than
                    ' on this row, so the collection's save sees it.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

        Public ReadOnly Property DepositInvoiceTransID_DisplayName As String
            Get
                If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
                ' Returns Nothing when there is no deposit invoice key, because the getter then
                ' clears the lookup.
                Return DepositInvoiceTransID_DLInvoiceLK?.DisplayName
            End Get
        End Property













End Class
