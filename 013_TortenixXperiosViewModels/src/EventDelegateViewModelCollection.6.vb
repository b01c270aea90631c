#Region " imports "

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

'------------------------------------------------------------------------------------------------------------------------------------

#Region " Collection Events "

Partial Public Class EventDelegateViewModelCollection

#Region " Collection Dependant List Load - this code triggers when a list item is selected "

    ''' <summary>
    ''' function used to load a dependant list based on a currently selected record
    ''' e.g. when a dataset is selected, this function should be used to load all rows set within that dataset
    '''  </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of EventDelegateModel)) As Task

        ' Each incoming model is matched to an existing view model by ID. A match gets the new
        ' model swapped in, and a missing one gets a new view model. Every entry in VmList must
        ' be an EventDelegateViewModel, or the cast throws.
        For Each ItemModel In ItemList
            'ViewModelID = ModelID?
            Dim vm As EventDelegateViewModel =
                VmList.Where(Function(c) DirectCast(c, EventDelegateViewModel).EventDelegate = ItemModel.EventDelegate).FirstOrDefault

            If vm Is Nothing Then
                vm = New EventDelegateViewModel(Me, True, ItemModel, Nothing, False)

            Else
                vm.ItemModel = ItemModel

            End If

            ' The data load is awaited before the linked tables are fetched, so items refresh one
            ' after another.
            Await vm.InitialiseDataloadAsync()

            Await vm.GetLinkedTablesAsync

        Next

    End Function

#End Region

#Region " Collection Events "

#Region " Data Update "

    Public Async Function UpdateDelegatesAsync() As Task(Of ServerReplyContext)

        Dim UpdateResult As ServerReplyContext = Await UpdateListAsync()

        If UpdateResult.Success = False Then
            Return UpdateResult
        End If

        Return UpdateResult
    End Function

#End Region

#End Region

#Region " Lookups "

    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of Core.ServerObjectReplyContext(Of EventDelegateViewModel))

        Dim ServerReply As New ServerObjectReplyContext(Of EventDelegateViewModel)()

        Using DataProxy As New Tortenix.Xperios.DataProxy.EventDelegateProxy(UseMaster, False)
            'Define and reply from the database
            Dim GetResult As ServerLKModelReplyContext(Of LKEventDelegateModel) = Await DataProxy.EventDelegateLookupItemAsync(ID)
            If GetResult.Success = False Then
                ' The lookup's own error context is passed on with an empty message.
                ServerReply.SetError(GetResult.ErrorContext, "")
                Return ServerReply
            End If

            'Create a new View Model from the retrieved Model
            Dim NewViewModel As New EventDelegateViewModel(Me,
                                                           True,
                                                           Nothing,
                                                           New LKEventDelegateViewModel With {.LKEventDelegateModel = GetResult.Model},
                                                           False)
            Dim InitResult As ServerReplyContext = Await NewViewModel.InitialiseDataloadAsync()

            ServerReply.ReplyObject = NewViewModel

            ' The fetched delegate becomes the current item before the reply is returned.
            Await SetCurrentListItemAsync(NewViewModel)
        End Using

        Return ServerReply

    End Function

    'a function to implement getting the eventdelegates based on some sort of search predicate (to be defined by the constructing parties)
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                             Optional ByVal ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        ' Passing ClearList as False appends the lookup results to the items already held.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using DataProxy As New Tortenix.Xperios.DataProxy.EventDelegateProxy(UseMaster, False)
            'Define and reply from the database
            Dim GetResult As ServerLKModelListReplyContext(Of LKEventDelegateModel) = Await DataProxy.EventDelegateLookupAsync(Predicate)
            ' On failure the list stays as it was left above, cleared if ClearList was set, and no
            ' refresh runs.
            If GetResult.Success = False Then
                Return GetResult.ToServerReplyContext
            End If

            For Each lkModel As LKEventDelegateModel In GetResult.ModelList
                Dim NewVm As New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel() With {.LKEventDelegateModel = lkModel}, False)

                Await NewVm.InitialiseDataloadAsync()

            Next

        End Using

        ' The refresh runs once after all items are built, selecting the default record.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.DefaultRecord)

        Return New ServerReplyContext()

    End Function

#End Region

End Class

#End Region
'------------------------------------------------------------------------------------------------------------------------------------
