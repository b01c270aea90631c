' Loads a lookup list of workflow item view models from a data proxy, exposes it both raw and
' filtered, and tracks a current selection. LoadLookupItemsAsync replaces vmLK, which moves the
' CollectionChanged subscription onto the new list. It then notifies vmFilteredLK and selects the
' first visible, non-archived item.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.Models

Public Class LKVisionWorkflowItemViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObjectModel.ObservableCollection(Of LKVisionWorkflowItemViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionWorkflowItemViewModel)
        Get
            If Me.vmLK Is Nothing Then Return Nothing
            Try
                ' When GetFilteredLKList returns Nothing, the full list is returned. Any exception
                ' yields Nothing, so callers must handle a null sequence.
                Dim lFiltered As IEnumerable(Of LKVisionWorkflowItemViewModel) = GetFilteredLKList()
                If lFiltered IsNot Nothing Then Return lFiltered
                Return Me.vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObjectModel.ObservableCollection(Of LKVisionWorkflowItemViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LKVisionWorkflowItemViewModel))
            ' Unhooking the old list first stops a discarded collection from still calling
            ' ListChanged.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' -1 picks the first item with ShowItem set and Archive clear, or Nothing if none. Any
        ' other value is a position in the filtered sequence, not in vmLK.
        If Index = -1 Then
            Me.CurrentLKModel = (From item In Me.vmFilteredLK Where (item.ShowItem = True And item.Archive = False)).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If Me.vmLK Is Nothing Then Return
        ' Searches the unfiltered list, so items hidden by the filter are refreshed too.
        Dim LK As LKVisionWorkflowItemViewModel = (From item In Me.vmLK Where (item.ID = ID)).FirstOrDefault
        If LK IsNot Nothing Then LK.LookupChanged()
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim lFac As New DataProxy.VisionWorkflowItemProxy
        Dim lResult As ServerLKModelListReplyContext(Of Models.LKVisionWorkflowItemModel)

        lResult = Await lFac.VisionWorkflowItemLookupAsync(Predicate, UseMaster)

        ' A failed reply still resets the list to empty, so old entries never survive a failed
        ' load.
        If lResult.Success = False Then
            Me.vmLK = New ObjectModel.ObservableCollection(Of LKVisionWorkflowItemViewModel)
        Else
            Me.vmLK = New ObjectModel.ObservableCollection(Of LKVisionWorkflowItemViewModel)

            For Each itm In lResult.ModelList
                ' Each item keeps a back-reference to this collection.
                Dim newItem As New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = itm, .ParentCollection = Me}
                Me.vmLK.Add(newItem)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' An empty list skips selection, so CurrentLKModel keeps its previous value.
        If Me.vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return lResult
    End Function

End Class
