Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Partial Public Class HireViewModel

    ''' <summary>
    ''' Runs without being awaited by its caller, so the lookup result is applied later, when the
    ''' server replies.
    ''' </summary>
    Private Async Sub HireViewModel_PupilPopulated()

        ' Skips the fetch when a lookup is cached and the debtor is cleared or unchanged: cached
        ' ID 5 with Debtor 5 returns, Debtor 7 refetches.
        If Not m_Debtor_DebtorLK Is Nothing Then If Not Debtor.HasValue OrElse m_Debtor_DebtorLK.ID = Debtor Then Return

        With Await (New DebtorProxy(UseMaster, False)).DebtorLookupItemAsync(Debtor.Value)
            ' On failure the cached lookup and bound properties keep their earlier values.
            If .Success = False Then DisplayErrorMessage("Lookup Debtor", .ErrorContext, Nothing) : Return

            ' Set before the notifications so bindings reading the lookup and display name get the
            ' new model.
            m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = .Model}
            RaisePropertyChanged(NameOf(Debtor_DebtorLK))
            RaisePropertyChanged(NameOf(Debtor_DisplayName))
            ' Signalled last, after the bound properties have refreshed.
            LookupPopulated(NameOf(Debtor_DebtorLK))
        End With

    End Sub

    Private Async Sub HireViewModel_DLive_LookupPopulated()

        ' Same guard and order as the debtor lookup, for the term 1 invoice line; terms 2 and 3
        ' repeat it with their own IDs.
        If Not m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing Then If Not Term1InvoiceLineID.HasValue OrElse m_Term1InvoiceLineID_DLInvoiceLineLK.ID = Term1InvoiceLineID Then Return
        With Await (New DLInvoiceLineProxy(UseMaster, False)).DLInvoiceLineLookupItemAsync(Term1InvoiceLineID.Value)
            If .Success = False Then DisplayErrorMessage("Lookup DLInvoiceLine", .ErrorContext, Nothing) : Return
            m_Term1InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = .Model}
            RaisePropertyChanged(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))
            RaisePropertyChanged(NameOf(Term1InvoiceLineID_DisplayName))
            LookupPopulated(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))
        End With
    End Sub
    Private Async Sub HireViewModel_DLive1_LookupPopulated()

        If Not m_Term2InvoiceLineID_DLInvoiceLineLK Is Nothing Then If Not Term2InvoiceLineID.HasValue OrElse m_Term2InvoiceLineID_DLInvoiceLineLK.ID = Term2InvoiceLineID Then Return
        With Await (New DLInvoiceLineProxy(UseMaster, False)).DLInvoiceLineLookupItemAsync(Term2InvoiceLineID.Value)
            If .Success = False Then DisplayErrorMessage("Lookup DLInvoiceLine", .ErrorContext, Nothing) : Return
            m_Term2InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = .Model}
            RaisePropertyChanged(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))
            RaisePropertyChanged(NameOf(Term2InvoiceLineID_DisplayName))
            LookupPopulated(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))
        End With
    End Sub

    Private Async Sub HireViewModel_DLive2_LookupPopulated()

        If Not m_Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then If Not Term3InvoiceLineID.HasValue OrElse m_Term3InvoiceLineID_DLInvoiceLineLK.ID = Term3InvoiceLineID Then Return
        With Await (New DLInvoiceLineProxy(UseMaster, False)).DLInvoiceLineLookupItemAsync(Term3InvoiceLineID.Value)
            If .Success = False Then DisplayErrorMessage("Lookup DLInvoiceLine", .ErrorContext, Nothing) : Return
            m_Term3InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = .Model}
            RaisePropertyChanged(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))
            RaisePropertyChanged(NameOf(Term3InvoiceLineID_DisplayName))
            LookupPopulated(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))
        End With
    End Sub
End Class
