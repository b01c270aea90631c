' Loads vision assignment lookup items from the server into an observable list of item view models
' and tracks which one is current. LoadLookupItemsAsync rebuilds vmLK, raises a change notice for
' the filtered view and then selects the first shown, unarchived item. vmFilteredLK layers the
' base class filter over vmLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionAssignmentItemViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionAssignmentItemViewModel)
        Get
            ' Returns Nothing when no list is loaded or the filter throws, the filter result when
            ' it yields one, and the full list otherwise.
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim reply As IEnumerable(Of LKVisionAssignmentItemViewModel) = GetFilteredLKList()
                If reply IsNot Nothing Then Return reply
                Return vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKVisionAssignmentItemViewModel)
    Public Property vmLK As ObservableCollection(Of LKVisionAssignmentItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionAssignmentItemViewModel))
            ' Unhooking the old list before the swap stops it from calling ListChanged after it is
            ' replaced.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.RaisePropertyChanged(NameOf(vmLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' Index -1 picks the first item that is shown and not archived, or Nothing if none
        ' qualifies; any other index is read from the filtered view, not from vmLK.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ?. operator skips the refresh when no item has the given ID.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New VisionAssignmentItemProxy
        Dim reply = Await proxy.VisionAssignmentItemLookupAsync(Predicate, UseMaster)
        If Not reply.Success Then
            ' A failed lookup still leaves an empty list, so vmLK is not Nothing after a load and
            ' no item gets selected.
            vmLK = New ObservableCollection(Of LKVisionAssignmentItemViewModel)
        Else
            vmLK = New ObservableCollection(Of LKVisionAssignmentItemViewModel)
            For Each LKModel As LKVisionAssignmentItemModel In reply.ModelList
                ' Each item gets this collection as its ParentCollection.
                vmLK.Add(New LKVisionAssignmentItemViewModel() With {.LKVisionAssignmentItemModel = LKModel, .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1) 'Set the selected item (this will pick the first visible item)
        Return reply
    End Function

End Class
