Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region "Lookups"

    ''' <summary>
    ''' Loads purchase lookups for one Term4 invoice line. With ClearList False, existing entries
    ''' are kept and any lookup whose ModelID is already listed is skipped.
    ''' </summary>
    Public Async Function GetLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server call, so when ClearList is True a failed lookup
        ' leaves the list empty rather than holding its previous entries.
        If ClearList Then Me.VmList.Clear()
        Using _proxy As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            'Get the list of Purchase lookups for the supplied Term4InvoiceLineID
            Dim _replyContext As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _proxy.PurchaseLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID)
            ' This returns before any entry is added, and the Using block still disposes the
            ' proxy.
            If Not _replyContext.Success Then Return _replyContext.ToServerReplyContext

            'Iterate through the LKPurchaseModels, creating a new View Model and its items
            For Each _lkModel In _replyContext.ModelList

                'Skip this Lookup Model if it is already in the list
                If Not ClearList AndAlso Me.VmList.Any(Function(vm) vm.ID = _lkModel.ID) Then Continue For
                'Create a new View Model and add it to the list.
                Dim _vm As PurchaseViewModel = New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = _lkModel}, False)
                ' Each view model's data is awaited in turn, so entries load one at a time in
                ' reply order.
                Await _vm.InitialiseDataloadAsync()

            Next

        End Using

        ' A new reply context is returned here, so the caller gets no details from the successful
        ' server reply.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same steps as the Term4 lookup, filtered by a Term5 invoice line.
    ''' </summary>
    Public Async Function GetLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()
        Using _proxy As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            'Get the list of Purchase lookups for the supplied Term5InvoiceLineID
            Dim _replyContext As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _proxy.PurchaseLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID)
            If Not _replyContext.Success Then Return _replyContext.ToServerReplyContext

            'Iterate through the LKPurchaseModels, creating a new View Model and its items
            For Each _lkModel In _replyContext.ModelList

                'Skip this Lookup Model if it is already in the list
                If Not ClearList AndAlso Me.VmList.Any(Function(vm) vm.ID = _lkModel.ID) Then Continue For
                'Create a new View Model and add it to the list.
                Dim _vm As PurchaseViewModel = New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = _lkModel}, False)
                Await _vm.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same steps as the Term4 lookup, filtered by a Term6 invoice line.
    ''' </summary>
    Public Async Function GetLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()
        Using _proxy As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            'Get the list of Purchase lookups for the supplied Term6InvoiceLineID
            Dim _replyContext As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _proxy.PurchaseLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID)
            If Not _replyContext.Success Then Return _replyContext.ToServerReplyContext

            'Iterate through the LKPurchaseModels, creating a new View Model and its items
            For Each _lkModel In _replyContext.ModelList

                'Skip this Lookup Model if it is already in the list
                If Not ClearList AndAlso Me.VmList.Any(Function(vm) vm.ID = _lkModel.ID) Then Continue For
                'Create a new View Model and add it to the list.
                Dim _vm As PurchaseViewModel = New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = _lkModel}, False)
                Await _vm.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same steps as the Term4 lookup, filtered by an additional information form.
    ''' </summary>
    Public Async Function GetLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()
        Using _proxy As PurchaseProxy = New PurchaseProxy(Me.UseMaster, False)

            'Get the list of Purchase lookups for the supplied AdditionalInformationForm
            Dim _replyContext As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _proxy.PurchaseLookupByAdditionalInformationFormAsync(AdditionalInformationForm)
            If Not _replyContext.Success Then Return _replyContext.ToServerReplyContext

            'Iterate through the LKPurchaseModels, creating a new View Model and its items
            For Each _lkModel In _replyContext.ModelList

                'Skip this Lookup Model if it is already in the list
                If Not ClearList AndAlso Me.VmList.Any(Function(vm) vm.ID = _lkModel.ID) Then Continue For
                'Create a new View Model and add it to the list.
                Dim _vm As PurchaseViewModel = New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = _lkModel}, False)
                Await _vm.InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

#End Region


End Class
