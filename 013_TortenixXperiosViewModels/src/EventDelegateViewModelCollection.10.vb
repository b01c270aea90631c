' Loads event delegate records from the server through EventDelegateProxy, filtered by a
' remission, subsidy or VAT code key, and wraps each returned model in an EventDelegateViewModel
' tied to this collection. The three lookups follow one pattern: optionally clear VmList, call the
' matching proxy lookup, stop on a failed reply, then build and initialise one view model per
' returned model, skipping models already present when the list was kept.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModelCollection

#Region "Initialise Lookups of EventDelegateList by ????"

#Region "Initialise Lookups of EventDelegateList by Remission"

#Region "Initialise Lookup of EventDelegateList by Remission"
    ''' <summary>
    ''' Returns the failed reply's context if the lookup fails, otherwise a new ServerReplyContext;
    ''' passing ClearList False lets results for another remission be merged with what VmList
    ''' already holds.
    ''' </summary>
    Public Async Function GetLookupByRemissionAsync(ByVal Remission As Guid,
                              Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed lookup with ClearList True leaves
        ' VmList empty rather than keeping the old entries.
        If ClearList Then
            VmList.Clear()
        End If

        ' The Using block disposes the proxy on every exit path, including the early return on
        ' failure.
        Using __proxy As New EventDelegateProxy(UseMaster, False)
            Dim serverReply = Await __proxy.EventDelegateLookupByRemissionAsync(Remission)
            ' No view models are built on failure; the caller receives the server's outcome
            ' instead.
            If Not serverReply.Success Then
                Return serverReply.ToServerReplyContext
            End If

            ' Example: with ClearList False, VmList holding delegates A and B, and a reply of B
            ' and C, B is skipped and only C gets a view model. The cast expects every VmList item
            ' to be an EventDelegateViewModel.
            For Each delegateModel In serverReply.ModelList
                'Check if delegateModel already exists...
                If Not ClearList AndAlso
                    VmList.Any(Function(x) DirectCast(x, EventDelegateViewModel).EventDelegate = delegateModel.EventDelegate) Then
                    Continue For
                End If

                ' The lookup model reaches the view model inside this wrapper, and the collection
                ' itself is passed as the first constructor argument.
                Dim viewmodelArgs As New LKEventDelegateViewModel With {.LKEventDelegateModel = delegateModel}
                Dim delegateViewModel = New EventDelegateViewModel(Me, True, Nothing,
                                                                  viewmodelArgs, False)

                ' Each data load finishes before the next model is handled, so loads run one at a
                ' time in reply order.
                Await delegateViewModel.InitialiseDataloadAsync()
            Next
        End Using

        ' Success yields a default context, not the proxy's reply.
        Return New ServerReplyContext()
    End Function
#End Region 'Initialise Lookup of EventDelegateList by Remission

#End Region 'Initialise Lookups of EventDelegateList by Remission

#Region "Initialise Lookups of EventDelegateList by Subsidy"

#Region "Initialise Lookup of EventDelegateList by Subsidy"
    ''' <summary>
    ''' Same flow as the remission lookup, with the subsidy key sent to the proxy.
    ''' </summary>
    Public Async Function GetLookupBySubsidyAsync(ByVal Subsidy As Guid,
                              Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using __proxy As New EventDelegateProxy(UseMaster, False)
            Dim serverReply = Await __proxy.EventDelegateLookupBySubsidyAsync(Subsidy)
            If Not serverReply.Success Then
                Return serverReply.ToServerReplyContext
            End If

            ' Duplicates are matched on the EventDelegate value alone.
            For Each delegateModel In serverReply.ModelList
                'Check if delegateModel already exists...
                If Not ClearList AndAlso
                    VmList.Any(Function(x) DirectCast(x, EventDelegateViewModel).EventDelegate = delegateModel.EventDelegate) Then
                    Continue For
                End If

                Dim viewmodelArgs As New LKEventDelegateViewModel With {.LKEventDelegateModel = delegateModel}
                Dim delegateViewModel = New EventDelegateViewModel(Me, True, Nothing,
                                                                  viewmodelArgs, False)

                Await delegateViewModel.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function
#End Region 'Initialise Lookup of EventDelegateList by Subsidy

#End Region 'Initialise Lookups of EventDelegateList by Subsidy

#Region "Initialise Lookups of EventDelegateList by VATCode"

#Region "Initialise Lookup of EventDelegateList by VATCode"
    ''' <summary>
    ''' Same flow as the remission lookup, with the VAT code key sent to the proxy.
    ''' </summary>
    Public Async Function GetLookupByVATCodeAsync(ByVal VATCode As Guid,
                              Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using __proxy As New EventDelegateProxy(UseMaster, False)
            Dim serverReply = Await __proxy.EventDelegateLookupByVATCodeAsync(VATCode)
            If Not serverReply.Success Then
                Return serverReply.ToServerReplyContext
            End If

            For Each delegateModel In serverReply.ModelList
                'Check if delegateModel already exists...
                If Not ClearList AndAlso
                    VmList.Any(Function(x) DirectCast(x, EventDelegateViewModel).EventDelegate = delegateModel.EventDelegate) Then
                    Continue For
                End If

                Dim viewmodelArgs As New LKEventDelegateViewModel With {.LKEventDelegateModel = delegateModel}
                Dim delegateViewModel = New EventDelegateViewModel(Me, True, Nothing,
                                                                  viewmodelArgs, False)

                Await delegateViewModel.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function
#End Region 'Initialise Lookup of EventDelegateList by VATCode

#End Region 'Initialise Lookups of EventDelegateList by VATCode

#End Region 'Initialise Lookups of EventDelegateList by ????

End Class
