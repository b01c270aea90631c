Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

#Region " Loaders and Lookups "

    Public Async Function GetLookupBySourceTypeSourceIDAsync(SourceType As Byte, SourceID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList) Then Me.VmList.Clear()

        Using dbProxy = New DLInvoiceLineProxy(Me.UseMaster, False)

            Dim replyContext = Await dbProxy.DLInvoiceLineLookupBySourceTypeSourceIDAsync(SourceType, SourceID)
            ' On failure the caller gets the proxy's error, and the list stays cleared if
            ' ClearList was set.
            If (Not replyContext.Success) Then Return replyContext.ToServerReplyContext

            For Each vmModel In replyContext.ModelList
                Await New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = vmModel}, False).InitialiseDataloadAsync
            Next
        End Using

        ' On success the returned context is a new one and carries none of the loaded models.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Loads the item into the list based on the ID, and returns the reply context. If Item is loaded successfully, its pk will be returned encapsulated in the reply context, otherwize an error message.
    ''' </summary>
    ''' <param name="ID">ID of the item</param>
    Public Overloads Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim dbProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
        Dim replyContext = Await dbProxy.GetDLInvoiceLineModelAsync(ID)
        ' The list is cleared only when a model comes back, so a failed or empty lookup leaves
        ' the current items in place.
        If (replyContext.Success AndAlso replyContext.Model IsNot Nothing) Then
            Me.VmList.Clear()
            Await New DLInvoiceLineViewModel(Me, True, replyContext.Model, Nothing, False).InitialiseDataloadAsync

            ' Dependency view models do not load lookups here.
            If (Not Me.IsDependancyViewModel) Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Me.RaisePropertyChanged(NameOf(Me.VmList))
            Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
        End If

        Return replyContext
    End Function

    ''' <summary>
    ''' load list with offset into the list, and returns the reply context. If list is loaded successfully, its pk will be returned encapsulated in the reply context, otherwize an error message.
    ''' </summary>
    ''' <param name="Offset">Offset the index of the list.</param>
    ''' <param name="Take">Take the number of instances to retrieve in the list. If zero is passed in, then all items in the list will be returned.</param>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using dbProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
            Dim replyContext = Await dbProxy.GetDLInvoiceLineModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Only the first page (Offset 0) clears the list, and later pages are appended.
            ' For example, Offset 0 with Take 50 replaces the list, then Offset 50 with Take
            ' 50 adds the next 50 lines.
            Await Me.LoadListAsync(replyContext, Offset = 0)

            Return replyContext.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Loads the list based on SubsidyTransLineID Foreign Key, and returns the reply context with the list of models
    ''' </summary>
    ''' <param name="SubsidyTransLineID">SubsidyTransLineID Guid</param>
    Public Overloads Async Function GetItemsBySubsidyTransLineIDAsync(SubsidyTransLineID As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim dbProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
        Dim replyContext = Await dbProxy.GetDLInvoiceLineModelListBySubsidyTransLineIDAsync(SubsidyTransLineID)
        ' ClearList defaults to False, so lines for several subsidy transaction lines can
        ' build up in one list.
        Await Me.LoadListAsync(replyContext, ClearList)

        If (Not Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' The proxy's reply is returned with its model list.
        Return replyContext
    End Function

#End Region

End Class
