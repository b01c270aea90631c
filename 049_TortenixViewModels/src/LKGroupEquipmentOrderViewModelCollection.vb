' Holds the group equipment order lookup view models and tracks which one is selected.
' LoadLookupItemsAsync fetches models through GroupEquipmentOrderProxy, wraps each in an
' LKGroupEquipmentOrderViewModel that points back to this collection, and replaces vmLK. It then
' announces vmFilteredLK and selects the first shown, unarchived item. Unlike the genre
' collection, vmFilteredLK applies no text filter, archive exclusion or count limit of its own.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class LKGroupEquipmentOrderViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKGroupEquipmentOrderViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKGroupEquipmentOrderViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A list from GetFilteredLKList is used as it is; otherwise all of vmLK is
                ' offered, archived items included. A failed cast or any other exception yields
                ' Nothing.
                Dim filteredLK As IEnumerable(Of LKGroupEquipmentOrderViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKGroupEquipmentOrderViewModel))
                If filteredLK IsNot Nothing Then
                    Return filteredLK
                Else
                    Return vmLK
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKGroupEquipmentOrderViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupEquipmentOrderViewModel))
            ' Detaching from the old collection before attaching to the new one keeps only the
            ' current list wired to ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the item whose ID matches and, if one is found, calls LookupChanged on it; an
        ' unknown ID does nothing.
        Dim lkViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If lkViewModel IsNot Nothing Then lkViewModel.LookupChanged("") 'We use LookupChanged to invoke
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim p = New GroupEquipmentOrderProxy()
        Dim vm As LKGroupEquipmentOrderViewModel
        Dim lkReply = Await p.GroupEquipmentOrderLookupAsync(Predicate, UseMaster)
        ' Both branches replace vmLK with a fresh collection, so a failed load clears the previous
        ' items instead of keeping them.
        If Not lkReply.Success Then
            vmLK = New ObservableCollection(Of LKGroupEquipmentOrderViewModel)
        Else
            vmLK = New ObservableCollection(Of LKGroupEquipmentOrderViewModel)
            For Each LKModel As LKGroupEquipmentOrderModel In lkReply.ModelList
                vm = New LKGroupEquipmentOrderViewModel
                vm.LKGroupEquipmentOrderModel = LKModel
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when items were loaded; with an empty list CurrentLKModel is left as
        ' it was.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return lkReply
    End Function

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then 'We passed -1 to determine that we want to select the first available item
            ' This can still give Nothing when every item is hidden or archived, because
            ' vmFilteredLK here does not remove archived items beforehand.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

End Class
