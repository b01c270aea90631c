' Loads lookup view models for the Debtor and InvoiceTransID keys through their proxies and caches
' each one in a field. A load makes no server call while the cached lookup's ID still matches the
' current key. On success it replaces the cache, raises change notices for the lookup and its
' display name, and reports the lookup as populated. On failure it shows an error and leaves the
' earlier cache in place.
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.ViewModels

Partial Public Class DLJournalViewModel

    ''' <summary>
    ''' Nothing until the first successful load; it is replaced only when a load for a different
    ''' Debtor succeeds.
    ''' </summary>
    Private m_Debtor_DebtorLK As LKDebtorViewModel

    Public Async Function LoadDebtor_DebtorLKAsync() As Task
        ' For example, with a cached ID of 5 and Debtor still 5 this returns at once; once Debtor
        ' becomes 7 the lookup is fetched again.
        If m_Debtor_DebtorLK IsNot Nothing AndAlso m_Debtor_DebtorLK.ID = Debtor Then Return
        Dim sR As ServerLKModelReplyContext(Of LKDebtorModel)
        sR = Await New DebtorProxy(UseMaster, False).DebtorLookupItemAsync(Debtor)
        If Not sR.Success Then
            ' The cache is not cleared here, so a lookup for an earlier Debtor can stay stored
            ' after a failed load.
            DisplayErrorMessage("Lookup Debtor", sR.ErrorContext, Nothing)
        Else
            m_Debtor_DebtorLK = New LKDebtorViewModel() With {.LKDebtorModel = sR.Model}
            RaisePropertyChanged(NameOf(Debtor_DebtorLK))
            ' The display-name property is named by a string literal, so renaming that property
            ' will not update this line.
            RaisePropertyChanged("Debtor_DisplayName")
            LookupPopulated(NameOf(Debtor_DebtorLK))
        End If
    End Function

    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

    Public Async Function LoadInvoiceTransID_DLInvoiceLKAsync() As Task
        If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso m_InvoiceTransID_DLInvoiceLK.ID = InvoiceTransID Then Return
        Dim sR As ServerLKModelReplyContext(Of LKDLInvoiceModel)
        sR = Await New DLInvoiceProxy(UseMaster, False).DLInvoiceLookupItemAsync(InvoiceTransID)
        If Not sR.Success Then
            DisplayErrorMessage("Lookup DLInvoice", sR.ErrorContext, Nothing)
        Else
            m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel() With {.LKDLInvoiceModel = sR.Model}
            RaisePropertyChanged(NameOf(InvoiceTransID_DLInvoiceLK))
            RaisePropertyChanged("InvoiceTransID_DisplayName")
            LookupPopulated(NameOf(InvoiceTransID_DLInvoiceLK))
        End If
    End Function

    ''' <summary>
    ''' The lookup of that name, loaded through its loader (LoadInvoiceTransID_DLInvoiceLKAsync for
    ''' InvoiceTransID_DLInvoiceLK): Nothing when the load failed or the name has no loader.
    ''' </summary>
    Private Async Function EnsureLookupDetailLoadedAsync(Of T As Class)(LookupName As String) As Task(Of T)
        ' Only the invoice lookup has a case here; any other name, including Debtor_DebtorLK,
        ' falls through to Nothing.
        Select Case LookupName
            Case NameOf(InvoiceTransID_DLInvoiceLK)
                Await LoadInvoiceTransID_DLInvoiceLKAsync()
                ' TryCast also gives Nothing when T is not a type that LKDLInvoiceViewModel
                ' converts to.
                Return TryCast(m_InvoiceTransID_DLInvoiceLK, T)
        End Select
        Return Nothing
    End Function

End Class
