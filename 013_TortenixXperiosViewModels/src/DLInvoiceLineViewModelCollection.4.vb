' Fills this invoice line collection from the server, one filter key per call. Each Get method
' builds a new DLInvoiceLineProxy with the inherited UseMaster setting and asks it for the invoice
' lines that match one Guid. It then hands the reply to LoadListAsync. Lookups are loaded only
' after the list, and only when this collection is not a dependency view model. The reply context
' is returned to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

#Region " View Model Collection Specific Properties "
#End Region

#Region " Find Functions "

#Region " FindByActId Functions "

    ''' <summary>
    ''' ClearList defaults to False and is only forwarded to LoadListAsync, which decides what
    ''' happens to rows already in the list.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid,
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim ReplyCtx As ServerModelListReplyContext(Of DLInvoiceLineModel)

        ReplyCtx = Await New DLInvoiceLineProxy(UseMaster, False).GetDLInvoiceLineModelListByActivityRateAsync(ActivityRate)

        Await LoadListAsync(ReplyCtx, ClearList)

        ' A dependency collection skips lookups and leaves LookupsLoaded as it was. Any other
        ' collection stores the result of LoadLookupsAsync.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return ReplyCtx

    End Function

#End Region

#Region " FindByActId Functions "

    ''' <summary>
    ''' Same fetch, load and lookup order as the activity rate search, filtered on Bursary1.
    ''' </summary>
    Public Async Function GetItemsByBursary1Async(Bursary1 As Guid,
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim ReplyCtx As ServerModelListReplyContext(Of DLInvoiceLineModel)

        ReplyCtx = Await New DLInvoiceLineProxy(UseMaster, False).GetDLInvoiceLineModelListByBursary1Async(Bursary1)

        Await LoadListAsync(ReplyCtx, ClearList)

        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return ReplyCtx

    End Function

#End Region

#Region " FindByActId Functions "

    ''' <summary>
    ''' Same steps again, filtered on Bursary2.
    ''' </summary>
    Public Async Function GetItemsByBursary2Async(Bursary2 As Guid,
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim ReplyCtx As ServerModelListReplyContext(Of DLInvoiceLineModel)

        ReplyCtx = Await New DLInvoiceLineProxy(UseMaster, False).GetDLInvoiceLineModelListByBursary2Async(Bursary2)

        Await LoadListAsync(ReplyCtx, ClearList)

        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return ReplyCtx

    End Function

#End Region

#Region " FindByActId Functions "

    ''' <summary>
    ''' Same steps, filtered on the discount code Guid.
    ''' </summary>
    Public Async Function GetItemsByDiscountCodeIDAsync(DiscountCodeID As Guid,
                                                      Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))

        Dim ReplyCtx As ServerModelListReplyContext(Of DLInvoiceLineModel)

        ReplyCtx = Await New DLInvoiceLineProxy(UseMaster, False).GetDLInvoiceLineModelListByDiscountCodeIDAsync(DiscountCodeID)

        Await LoadListAsync(ReplyCtx, ClearList)

        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return ReplyCtx

    End Function

#End Region

#End Region

End Class
