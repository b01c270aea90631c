' Exposes the debtor's archive flag and an invoice lookup kept in step with InvoiceTransID. The
' lookup getter starts a background load when the cached lookup is missing or its ID differs, and
' returns the cached value without waiting. The setter copies a new lookup's ID back and flags a
' change. The display name reads through that getter, so it can start the same load.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
  Inherits ContactLedgerViewModel


#Region "Contact"

#Region "[Contact]"

#Region "[Address]"

#Region "[AddressLine1]"
#End Region

#Region "[AddressLine2]"

#End Region

#Region "[Town]"

#End Region

#Region "[County]"

#End Region

#Region "[PostCode]"

#End Region

#End Region

#Region "[Email]"

#End Region

#Region "[FinanceEmail]"

#End Region

#Region "[Mobile1]"

#End Region

#Region "[LandLine1]"

#End Region

#Region "[ZendevioContactID]"

#End Region

#Region "[BlockAllCommunication]"

#End Region

#End Region

#Region "[Archive]"
  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      ' Design mode returns False, as does a missing debtor lookup.
      If Bootstrapper.IsDesignMode = True Then Return False
      Return If(Debtor_DebtorLK?.Archive, False)
    End Get
  End Property

#End Region

#End Region

#Region "DLInvoiceLK"

  Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Get
      If InvoiceTransID <> Nothing Then
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
          ' Not awaited, so this read may return Nothing or the stale lookup.
          Task.Run(Async Function()
                     Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
                   End Function)
        End If
      Else
        ' An InvoiceTransID equal to its type's default clears the cache.
        m_InvoiceTransID_DLInvoiceLK = Nothing
      End If
      Return m_InvoiceTransID_DLInvoiceLK
    End Get
    Set(value As LKDLInvoiceViewModel)
      m_InvoiceTransID_DLInvoiceLK = value
      If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        ' Reassigning a lookup with the same ID changes nothing. Assigning Nothing stores Nothing
        ' but leaves InvoiceTransID as it was.
        If InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Then
          InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
          ' Attached rows mark their parent collection rather than themselves.
          If Me.Attached Then
            ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property

#Region ".DisplayName"
  Public ReadOnly Property InvoiceTransID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
      ' Nothing until the lookup is cached.
      Return InvoiceTransID_DLInvoiceLK?.DisplayName
    End Get
  End Property
#End Region

#Region ".TransNo"

#End Region

#Region ".TransDate"

#End Region

#Region ".Debtor"

#End Region

#Region ".TransValue"

#End Region

#Region ".PaidValue"

#End Region

#End Region

End Class
