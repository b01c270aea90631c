Option Compare Binary
Option Explicit On
Option Infer Off
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection


#Region "Methods"

#Region "GetItemsByInvoiceTransID"

    ''' <summary>
    ''' Gets a list of eventDelegates by invoiceTransID
    ''' </summary>

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim reply As ServerModelListReplyContext(Of EventDelegateModel)
        ' A new proxy is created on each call, and nothing is kept between lookups.
        Dim proxy As New Tortenix.DataProxy.EventDelegateProxy
        reply = Await proxy.GetEventDelegateByInvoiceTransIDAsync(InvoiceTransID, False)

        ' The list is filled from the reply before the lookup check and whether or not lookups
        ' load, so items are present even when LookupsLoaded is not set here.
        LoadList(reply)      ' Load the necessary data

        'load lookups only if requested

        If Me.IsDependancyViewModel = False Then
            ' This is skipped for a dependency view model, so LookupsLoaded keeps its earlier
            ' value and lookups are left to the parent screen.
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        ' The reply is returned as received after the list is loaded from it, so callers can
        ' inspect it too.
        Return reply
    End Function


#End Region        ' GetItemsByInvoiceTransID

#Region "GetItemsByDepositInvoiceTransID"

    ''' <summary>
    ''' Gets a list of eventDelegates by depositInvoiceTransID
    ''' </summary>

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetItemsByDepositInvoiceTransID(ByVal DepositInvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        ' This follows the same steps as GetItemsByInvoiceTransID: fill the list first, then load
        ' lookups unless this is a dependency view model.
        Dim reply As ServerModelListReplyContext(Of EventDelegateModel)
        Dim proxy As New Tortenix.DataProxy.EventDelegateProxy
        reply = Await proxy.GetEventDelegateByDepositInvoiceTransIDAsync(DepositInvoiceTransID, False)

        LoadList(reply)      ' Load the necessary data

        'load lookups only if requested

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        Return reply
    End Function


#End Region        ' GetItemsByDepositInvoiceTransID

#Region "GetItemsByDebtor"

    ''' <summary>
    ''' Gets a list of eventDelegates by debtor
    ''' </summary>

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetItemsByDebtor(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        ' This follows the same steps as GetItemsByInvoiceTransID.
        Dim reply As ServerModelListReplyContext(Of EventDelegateModel)
        Dim proxy As New Tortenix.DataProxy.EventDelegateProxy
        reply = Await proxy.GetEventDelegateByDebtorAsync(Debtor, False)

        LoadList(reply)      ' Load the necessary data

        'load lookups only if requested

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        Return reply
    End Function


#End Region        ' GetItemsByDebtor

#Region "GetItemsByInterestSource"

    ''' <summary>
    ''' Gets a list of eventDelegates by interestSource
    ''' </summary>

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetItemsByInterestSource(ByVal InterestSource As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        ' This follows the same steps as GetItemsByInvoiceTransID.
        Dim reply As ServerModelListReplyContext(Of EventDelegateModel)
        Dim proxy As New Tortenix.DataProxy.EventDelegateProxy
        reply = Await proxy.GetEventDelegateByInterestSourceAsync(InterestSource, False)

        LoadList(reply)      ' Load the necessary data

        'load lookups only if requested

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        Return reply
    End Function


#End Region        ' GetItemsByInterestSource

#Region "GetItemsByBursary1"

    ''' <summary>
    ''' Gets a list of eventDelegates by bursary1
    ''' </summary>

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetItemsByBursary1(ByVal Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        ' This follows the same steps as GetItemsByInvoiceTransID.
        Dim reply As ServerModelListReplyContext(Of EventDelegateModel)
        Dim proxy As New Tortenix.DataProxy.EventDelegateProxy
        reply = Await proxy.GetEventDelegateByBursary1Async(Bursary1, False)

        LoadList(reply)      ' Load the necessary data

        'load lookups only if requested

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If

        Return reply
    End Function


#End Region        ' GetItemsByBursary1

#End Region

End Class        ' EventDelegateViewModelCollection
