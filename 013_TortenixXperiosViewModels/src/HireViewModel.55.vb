' Fills the cached lookup view models behind the debtor and three term invoice line IDs of a
' partial HireViewModel. Each filler skips the fetch when a cached lookup already matches the
' current ID. Otherwise it fetches one item through a proxy built with UseMaster, wraps the model
' in a new lookup view model, raises change notifications for the lookup and its display name,
' then calls LookupPopulated. The Ensure methods await the term 1 and term 2 fillers so callers
' can wait for the line, and the display name property reads the cached term 2 lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Partial Public Class HireViewModel

    ''' <summary>
    ''' Declared Async Sub, so callers cannot await it or observe its exceptions.
    ''' </summary>
    Private Async Sub HireViewModel_PupilPopulated()

        ' Returns only when a lookup is cached and either no debtor is set or the cached ID
        ' already equals Debtor. With nothing cached it always fetches, so Debtor must hold a
        ' value or Debtor.Value throws.
        If Not m_Debtor_DebtorLK Is Nothing Then If Not Debtor.HasValue OrElse m_Debtor_DebtorLK.ID = Debtor Then Return

        With Await (New DebtorProxy(UseMaster, False)).DebtorLookupItemAsync(Debtor.Value)
            ' A failed lookup shows the error context and leaves the previous cached lookup and
            ' its bindings as they were.
            If .Success = False Then DisplayErrorMessage("Lookup Debtor", .ErrorContext, Nothing) : Return

            m_Debtor_DebtorLK = New LKDebtorViewModel() : m_Debtor_DebtorLK.LKDebtorModel = .Model
            RaisePropertyChanged(NameOf(Debtor_DebtorLK))
            RaisePropertyChanged(NameOf(Debtor_DisplayName))
            ' Runs after both notifications, so LookupPopulated sees the new lookup in place.
            LookupPopulated(NameOf(Debtor_DebtorLK))
        End With

    End Sub

    Private Async Function HireViewModel_DLive_LookupPopulated() As Task

        ' The same cache guard as the debtor lookup, applied to the term 1 line.
        If Not m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing Then If Not Term1InvoiceLineID.HasValue OrElse m_Term1InvoiceLineID_DLInvoiceLineLK.ID = Term1InvoiceLineID Then Return
        With Await (New DLInvoiceLineProxy(UseMaster, False)).DLInvoiceLineLookupItemAsync(Term1InvoiceLineID.Value)
            If .Success = False Then DisplayErrorMessage("Lookup DLInvoiceLine", .ErrorContext, Nothing) : Return
            m_Term1InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel() : m_Term1InvoiceLineID_DLInvoiceLineLK.LKDLInvoiceLineModel = .Model
            RaisePropertyChanged(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))
            RaisePropertyChanged(NameOf(Term1InvoiceLineID_DisplayName))
            LookupPopulated(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))
        End With
    End Function
    Private Async Function HireViewModel_DLive1_LookupPopulated() As Task

        ' The same cache guard for the term 2 line.
        If Not m_Term2InvoiceLineID_DLInvoiceLineLK Is Nothing Then If Not Term2InvoiceLineID.HasValue OrElse m_Term2InvoiceLineID_DLInvoiceLineLK.ID = Term2InvoiceLineID Then Return
        With Await (New DLInvoiceLineProxy(UseMaster, False)).DLInvoiceLineLookupItemAsync(Term2InvoiceLineID.Value)
            If .Success = False Then DisplayErrorMessage("Lookup DLInvoiceLine", .ErrorContext, Nothing) : Return
            m_Term2InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel() : m_Term2InvoiceLineID_DLInvoiceLineLK.LKDLInvoiceLineModel = .Model
            RaisePropertyChanged(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))
            RaisePropertyChanged(NameOf(Term2InvoiceLineID_DisplayName))
            LookupPopulated(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))
        End With
    End Function

    Private Async Function HireViewModel_DLive2_LookupPopulated() As Task

        ' The same cache guard for the term 3 line. No Ensure method awaits this one in this file.
        If Not m_Term3InvoiceLineID_DLInvoiceLineLK Is Nothing Then If Not Term3InvoiceLineID.HasValue OrElse m_Term3InvoiceLineID_DLInvoiceLineLK.ID = Term3InvoiceLineID Then Return
        With Await (New DLInvoiceLineProxy(UseMaster, False)).DLInvoiceLineLookupItemAsync(Term3InvoiceLineID.Value)
            If .Success = False Then DisplayErrorMessage("Lookup DLInvoiceLine", .ErrorContext, Nothing) : Return
            m_Term3InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel() : m_Term3InvoiceLineID_DLInvoiceLineLK.LKDLInvoiceLineModel = .Model
            RaisePropertyChanged(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))
            RaisePropertyChanged(NameOf(Term3InvoiceLineID_DisplayName))
            LookupPopulated(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))
        End With
    End Function

    ''' <summary>
    ''' Awaits the term 1 and term 2 invoice line lookups above, so LoadTerm1/LoadTerm2 return once the
    ''' line is in place. With no ID set there is nothing to load.
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' Checking HasValue first keeps the filler from reading Value on an empty ID when nothing
        ' is cached yet.
        If Term1InvoiceLineID.HasValue Then Await HireViewModel_DLive_LookupPopulated()
    End Function

    Public Async Function EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Term2InvoiceLineID.HasValue Then Await HireViewModel_DLive1_LookupPopulated()
    End Function

    Public ReadOnly Property Term2InvoiceLineID_DisplayName As String
        Get
            ' Returns a fixed placeholder so the designer shows text without any lookup data.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim lvm = Term2InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                ' Stays Nothing until the term 2 lookup has been fetched.
                Return Nothing
            End If

            Return lvm.DisplayName
        End Get
    End Property
End Class
