' Exposes lookup-backed properties of a tuition applicant: an archive flag taken from the debtor
' lookup, a term-one invoice line lookup that refetches when its cache no longer matches the
' stored ID, and a display name read from that lookup. Assigning the lookup copies its ID back and
' marks the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel















    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property


    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            If Term1InvoiceLineID IsNot Nothing Then
                If m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID Then
                    ' Fire-and-forget: the getter returns the current cache, possibly Nothing or
                    ' stale, while the fetch runs in the background.
                    Task.Run(Async Function() As Task
                                 Await GetTerm1InvoiceLineID_DLInvoiceLineLKAsync()
                             End Function)
                End If
            Else
                m_Term1InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_Term1InvoiceLineID_DLInvoiceLineLK = value
            If m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' If the stored ID is Nothing, <> yields Nothing, which If treats as False, so the
                ' explicit Is Nothing test lets a first assignment copy the ID.
                If Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID OrElse Term1InvoiceLineID Is Nothing Then
                    Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID
                    ' Attached models flag their parent collection, not themselves.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Term1InvoiceLineID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property



End Class
