Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client.Contexts
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Interfaces.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection

#Region "Lookup by Foreign Keys"

#Region "Hire.ServiceType --> ServiceType.PK"
    ''' <summary>
    ''' Asynchronously retrieves a collection of Hire view models by service type.
    ''' </summary>
    ''' <remarks>This method populates the view models based on the specified service type. It first clears the
    ''' existing view models if the list is to be cleared. The method then queries the data source to find all Hire
    ''' records associated with the given service type and initializes the Hire view models accordingly.</remarks>
    ''' <param name="ServiceType">The unique identifier of the service type used to filter the Hire records.</param>
    ''' <param name="ClearList">Specifies whether to clear the existing view models before populating it with new data. Defaults to True.</param>
    ''' <returns>A task representing the asynchronous operation. The task result contains a <see cref="ServerReplyContext"/>
    ''' indicating the success or failure of the operation.</returns>
    Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'We obtain a list of Hire based on the ServiceType
        If ClearList Then Me.VmList.Clear()

        ' The list is cleared before the server call, so with ClearList True a failed reply
        ' returns with the list empty rather than holding the old records. The Using block
        ' disposes the proxy on every exit, including that early return and any exception from the
        ' awaited call.
        Using LookupProxy As New HireProxy(UseMaster, False)

            'Obtain data from server for the ServiceType
            Dim Reply = Await LookupProxy.HireLookupByServiceTypeAsync(ServiceType)
            '   Check if we have a successfull reply
            If Not Reply.Success Then Return Reply.ToServerReplyContext()

            'If that worked we can process the reply and fill the Hire.ServiceType list of values
            For Each nextEntry In Reply.ModelList
                'Create the associated view model and add it to the collection
                'Note: This must be a scalar field its lookup otherwise we will have a recursive neverending loop!!!!!
                If ClearList OrElse Not Me.VmList.Any(Function(P) P.ID = nextEntry.ID) Then
                    ' Nothing in this loop adds to VmList itself; the new view model gets this
                    ' collection as its first argument and the expression's result is discarded.
                    ' With ClearList True there is no PK check, so a PK appearing twice in the
                    ' reply is processed twice. With ClearList False, each Any call scans the
                    ' whole list, so the cost grows with list size times reply size.
                    Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = nextEntry}, False).InitialiseDataloadAsync()
                End If
            Next

        End Using

        'Return the completed OK.
        Return New ServerReplyContext

    End Function
#End Region

#Region "Hire.Subsidy --> Subsidy.PK"
    ''' <summary>
    ''' Asynchronously retrieves a collection of Hire view models associated with a specified subsidy identifier.
    ''' </summary>
    ''' <remarks>This method clears the existing Hire view model list before populating it with new data when
    ''' ClearList is True. The caller should check the returned <see cref="ServerReplyContext"/> for success or failure
    ''' before accessing the retrieved data.</remarks>
    ''' <param name="Subsidy">The unique identifier of the subsidy for which to retrieve related Hire records.</param>
    ''' <param name="ClearList">A value indicating whether to clear the existing Hire view model list before populating it with new data. The
    ''' default value is <see langword="True"/>.</param>
    ''' <returns>A task that represents the asynchronous operation. The task result contains a <see cref="ServerReplyContext"/>
    ''' indicating the success or failure of the operation.</returns>
    Public Async Function GetLookupBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'We obtain a list of Hire based on the Subsidy
        If ClearList Then Me.VmList.Clear()

        ' With ClearList True, a failed reply leaves the list empty. The Using block disposes the
        ' proxy on the early return as well as on the normal path.
        Using LookupProxy As New HireProxy(UseMaster, False)

            'Obtain data from server for the Subsidy
            Dim Reply = Await LookupProxy.HireLookupBySubsidyAsync(Subsidy)
            '   Check if we have a successfull reply
            If Not Reply.Success Then Return Reply.ToServerReplyContext()

            'If that worked we can process the reply and fill the Hire.Subsidy list of values
            For Each nextEntry In Reply.ModelList
                'Create the associated view model and add it to the collection
                'Note: This must be a scalar field its lookup otherwise we will have a recursive neverending loop!!!!!
                If ClearList OrElse Not Me.VmList.Any(Function(P) P.ID = nextEntry.ID) Then
                    ' The PK check runs only when the list was kept; a cleared list takes every
                    ' entry in the reply, repeated PKs included. Each entry is fully initialised
                    ' before the next one is checked.
                    Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = nextEntry}, False).InitialiseDataloadAsync()
                End If
            Next

        End Using

        'Return the completed OK.
        Return New ServerReplyContext

    End Function
#End Region

#Region "Hire.VATCode --> VATCode.PK"
    ''' <summary>
    ''' Asynchronously retrieves a collection of Hire view models based on the specified VAT Code.
    ''' </summary>
    ''' <remarks>This method clears the existing Hire view model collection before populating it with new data
    ''' if the list is to be cleared. It uses a HireProxy to fetch the data from the server. The method handles cases
    ''' where view models may already exist in the collection by checking for duplicates before adding new entries.</remarks>
    ''' <param name="VATCode">The unique identifier for the VAT Code to filter the Hire records.</param>
    ''' <param name="ClearList">Specifies whether to clear the existing Hire view model collection before adding new entries. Defaults to True.</param>
    ''' <returns>A ServerReplyContext indicating the success or failure of the operation.</returns>
    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'We obtain a list of Hire based on the VATCode
        If ClearList Then Me.VmList.Clear()

        ' Clearing happens before the reply is known, so a failed VAT code lookup returns with the
        ' list empty when ClearList is True. The proxy is disposed on every exit from this block.
        Using LookupProxy As New HireProxy(UseMaster, False)

            'Obtain data from server for the VATCode
            Dim Reply = Await LookupProxy.HireLookupByVATCodeAsync(VATCode)
            '   Check if we have a successfull reply
            If Not Reply.Success Then Return Reply.ToServerReplyContext()

            'If that worked we can process the reply and fill the Hire.VATCode list of values
            For Each nextEntry In Reply.ModelList
                'Create the associated view model and add it to the collection
                'Note: This must be a scalar field its lookup otherwise we will have a recursive neverending loop!!!!!
                If ClearList OrElse Not Me.VmList.Any(Function(P) P.ID = nextEntry.ID) Then
                    ' Skipping existing PKs applies only when ClearList is False. An empty
                    ' ModelList adds nothing and still returns a new ServerReplyContext.
                    Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = nextEntry}, False).InitialiseDataloadAsync()
                End If
            Next

        End Using

        'Return the completed OK.
        Return New ServerReplyContext

    End Function
#End Region

#Region "Hire.TransferedFrom --> Hire.PK"
    ''' <summary>
    ''' Asynchronously retrieves a collection of Hire view models based on the specified TransferedFrom identifier.
    ''' </summary>
    ''' <remarks>This method clears the existing Hire view model list before populating it with new data when
    ''' ClearList is True. The retrieved data is processed to create new Hire view model instances and add them to the
    ''' collection if they do not already exist based on the specified ClearList parameter.</remarks>
    ''' <param name="TransferedFrom">The unique identifier used to look up related Hire models.</param>
    ''' <param name="ClearList">A value indicating whether to clear the existing Hire view model list before populating it with new data. The
    ''' default value is <see langword="True"/>.</param>
    ''' <returns>A task representing the asynchronous operation. The task result contains a <see cref="ServerReplyContext"/>
    ''' indicating the success or failure of the operation.</returns>
    Public Async Function GetLookupByTransferedFromAsync(TransferedFrom As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'We obtain a list of Hire based on the TransferedFrom
        If ClearList Then Me.VmList.Clear()

        ' The key is another Hire's PK, and the matching hires go into this same collection. With
        ' ClearList True, a failed reply leaves the list empty, and the proxy is disposed on the
        ' early return.
        Using LookupProxy As New HireProxy(UseMaster, False)

            'Obtain data from server for the TransferedFrom
            Dim Reply = Await LookupProxy.HireLookupByTransferedFromAsync(TransferedFrom)
            '   Check if we have a successfull reply
            If Not Reply.Success Then Return Reply.ToServerReplyContext()

            'If that worked we can process the reply and fill the Hire.TransferedFrom list of values
            For Each nextEntry In Reply.ModelList
                'Create the associated view model and add it to the collection
                'Note: This must be a scalar field its lookup otherwise we will have a recursive neverending loop!!!!!
                If ClearList OrElse Not Me.VmList.Any(Function(P) P.ID = nextEntry.ID) Then
                    ' With ClearList False, hires already present by PK are skipped, so this
                    ' lookup can be merged into a list filled by the other lookups without
                    ' repeating entries.
                    Await New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = nextEntry}, False).InitialiseDataloadAsync()
                End If
            Next

        End Using

        'Return the completed OK.
        Return New ServerReplyContext

    End Function
#End Region

#End Region

End Class
