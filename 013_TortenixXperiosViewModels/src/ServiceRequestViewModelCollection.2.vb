' Builds lookup view models for service requests from a data proxy, either one item by ID or a
' list filtered by a predicate, academic year or activity rate. Each method opens a
' ServiceRequestProxy with UseMaster and awaits one lookup call. It wraps each returned
' LKServiceRequestModel in an LKServiceRequestViewModel and then in a ServiceRequestViewModel
' owned by this collection, and awaits that view model's InitialiseDataloadAsync. The list methods
' share VmList and may clear it first. A failed proxy reply is passed back as its own reply
' context, while success returns an empty ServerReplyContext.
Imports Tortenix.Xperios.[Shared]
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Class ServiceRequestViewModelCollection
    Inherits ListBaseViewModelCollection(Of ServiceRequestViewModel)

    ''' <summary>
    ''' Returns the initialised view model in ReplyObject and also makes it the collection's current
    ''' list item. On failure the proxy's error context is copied with an empty message and no view
    ''' model is built.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ServiceRequestViewModel))
        Dim ReturnValue = New ServerObjectReplyContext(Of ServiceRequestViewModel)()
        Using DataProxy = New DataProxy.ServiceRequestProxy(UseMaster, False)

            Dim Result = Await DataProxy.ServiceRequestLookupItemAsync(ID)

            If Not Result.Success Then
                ReturnValue.SetError(Result.ErrorContext, "")
                Return ReturnValue
            End If

            Dim lkViewModel As New LKServiceRequestViewModel() With {.LKServiceRequestModel = Result.Model}

            Dim newVM = New ServiceRequestViewModel(Me, True, Nothing, lkViewModel, False)

            ' Loading finishes before the item is exposed through the reply or made current.
            Await newVM.InitialiseDataloadAsync()

            'Assign the model to the reply object
            ReturnValue.ReplyObject = newVM

            'Assign the objects current list item.
            Await SetCurrentListItemAsync(newVM)
        End Using

        Return ReturnValue
    End Function
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the proxy call, so with ClearList set a failed lookup leaves the
        ' list empty rather than unchanged.
        If ClearList Then
            VmList.Clear()
        End If

        Using DataProxy = New DataProxy.ServiceRequestProxy(UseMaster, False)

            Dim Results = Await DataProxy.ServiceRequestLookupAsync(Predicate)
            If Not Results.Success Then
                Return Results.ToServerReplyContext()
            End If

            ' There is no duplicate check here, unlike the academic year and activity rate
            ' lookups, so appending with ClearList False can repeat IDs already held.
            For Each lkModel As LKServiceRequestModel In Results.ModelList

                Dim lkViewModel As New LKServiceRequestViewModel() With {.LKServiceRequestModel = lkModel}

                Dim NewServiceRequestVm = New ServiceRequestViewModel(Me, True, Nothing, lkViewModel, False)

                Await NewServiceRequestVm.InitialiseDataloadAsync()

            Next
        End Using

        ' Only this list method refreshes the collection, and it asks for no current record to be
        ' set.
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.None)

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)


        If ClearList Then
            VmList.Clear()
        End If


        Using DataProxy = New DataProxy.ServiceRequestProxy(UseMaster, False)

            Dim Results = Await DataProxy.ServiceRequestLookupByAcademicYearAsync(AcademicYear)
            If Not Results.Success Then Return Results.ToServerReplyContext()

            For Each lkModel As LKServiceRequestModel In Results.ModelList

                ' When appending, an ID already in VmList is skipped. For example, with A already
                ' held and results A and B, only B gets a view model. After a clear the check is
                ' not needed.
                If Not ClearList Then
                    If VmList.Any(Function(vm) vm.ID = lkModel.ID) Then
                        Continue For
                    End If
                End If

                Dim lkViewModel As New LKServiceRequestViewModel() With {.LKServiceRequestModel = lkModel}

                Dim NewServiceRequestVm = New ServiceRequestViewModel(Me, True, Nothing, lkViewModel, False)

                Await NewServiceRequestVm.InitialiseDataloadAsync()

            Next
        End Using

        Return New ServerReplyContext()


    End Function

    ''' <summary>
    ''' Same flow as the academic year lookup, filtered by activity rate instead.
    ''' </summary>
    Public Async Function GetLookupByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DataProxy = New DataProxy.ServiceRequestProxy(UseMaster, False)

            Dim Results = Await DataProxy.ServiceRequestLookupByActivityRateAsync(ActivityRate)
            If Not Results.Success Then Return Results.ToServerReplyContext()

            For Each lkModel As LKServiceRequestModel In Results.ModelList

                If Not ClearList Then
                    If VmList.Any(Function(vm) vm.ID = lkModel.ID) Then
                        Continue For
                    End If
                End If

                Dim lkViewModel As New LKServiceRequestViewModel() With {.LKServiceRequestModel = lkModel}

                Dim NewServiceRequestVm = New ServiceRequestViewModel(Me, True, Nothing, lkViewModel, False)

                Await NewServiceRequestVm.InitialiseDataloadAsync()


            Next
        End Using

        Return New ServerReplyContext()


    End Function

End Class
