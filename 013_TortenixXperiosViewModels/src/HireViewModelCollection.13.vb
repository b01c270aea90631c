' Loads hire view models into this collection, either from lists of HireModel objects or from
' lookup replies fetched through HireProxy. Each view model is initialised with
' InitialiseDataloadAsync before it is used, and items are processed one after another. The lookup
' calls open a proxy only for the duration of the call and pass on the base collection's UseMaster
' setting.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModelCollection


#Region "Public Methods"

#Region "Load Data"

    Public Async Function LoadDependantListAsync(ItemList As List(Of HireModel)) As Task

        Dim vm As HireViewModel

        For Each Model As HireModel In ItemList

            ' Existing view models are matched by ID against the model's HireID. A match is reused
            ' and only has its model replaced, so a repeated load updates it in place instead of
            ' building a second view model.
            vm = CType(VmList.Where(Function(x) x.ID = Model.HireID).FirstOrDefault(), HireViewModel)

            If vm Is Nothing Then
                vm = New HireViewModel(Me, True, Model, Nothing, False)
            Else
                vm.ItemModel = Model
            End If

            ' Data load is awaited before the linked tables are fetched for the same item.
            Await vm.InitialiseDataloadAsync()
            Await vm.GetLinkedTablesAsync()

        Next Model

    End Function


    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As IPupilActivityViewModel) As Task(Of Boolean)

        ' Refreshes the dependent resource assignment list while keeping its current record,
        ' before the base handling runs.
        If Me.ResourceAssignmentViewModelCollection IsNot Nothing Then
            Me.ResourceAssignmentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Same)
        End If

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)

    End Function


    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of HireViewModel))

        Dim SRC As New ServerObjectReplyContext(Of HireViewModel)
        Dim VM As HireViewModel

        Using Proxy As New HireProxy(MyBase.UseMaster, False)

            Dim Result = Await Proxy.HireLookupItemAsync(ID)

            ' Inserted code to work with the local model list
            If Not Result.Success Then
                ' On failure the reply carries the error and has no ReplyObject, and the Using
                ' block still disposes the proxy on this early return.
                SRC.SetError(Result.ErrorContext, "")
                Return SRC
            End If

            Dim lk As New LKHireViewModel With {.LKHireModel = Result.Model}
            VM = New HireViewModel(Me, True, Nothing, lk, False)
            Await VM.InitialiseDataloadAsync()

            ' Well Don't forget to do the object reply version
            SRC.ReplyObject = VM
            ' The new lookup view model also becomes the collection's current item.
            Await Me.SetCurrentListItemAsync(VM)

        End Using

        Return SRC

    End Function


    Public Overloads Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            ' The list is cleared before the server call, so a failed lookup leaves it empty.
            Me.VmList.Clear()
        End If

        Using Proxy As New HireProxy(MyBase.UseMaster, False)

            Dim Result = Await Proxy.HireLookupAsync(Predicate)

            ' Inserted code to work with the local model list
            If Not Result.Success Then
                Return Result.ToServerReplyContext
            End If

            ' Create the VMs
            For Each ItemModel As LKHireModel In Result.ModelList

                Dim lk As New LKHireViewModel With {.LKHireModel = ItemModel}
                Dim VM = New HireViewModel(Me, True, Nothing, lk, False)
                Await VM.InitialiseDataloadAsync()

            Next ItemModel

        End Using

        ' The refresh runs only after a successful lookup, once the proxy has been disposed.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Same)

        Return New ServerReplyContext

    End Function

#End Region

#End Region

End Class
