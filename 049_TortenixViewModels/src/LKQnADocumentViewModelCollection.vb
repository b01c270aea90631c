' Holds the lookup list of LKQnADocumentViewModel items and the filtered, capped view that a
' lookup binds to. LoadLookupItemsAsync fetches models through QnADocumentProxy and wraps each one
' in a view model linked back to this collection. It then assigns vmLK, raises a change for
' vmFilteredLK and selects a default item. vmFilteredLK, SetSelected and RefreshModifiedItem all
' read vmLK, so they depend on a load having run first.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKQnADocumentViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Uses GetFilteredLKList when it returns a list; otherwise it keeps items whose QnADocumentDsc
    ''' starts with LKFilter, ignoring case. Archived items are dropped unless IncludeArchive is
    ''' set, and Take runs last, so the LookupTakeNo cap counts only surviving items: with a cap of
    ''' 10 and 15 matches of which 5 are archived, all 10 unarchived items are returned. Any
    ''' exception returns Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKQnADocumentViewModel)
        Get
            Try
                If vmLK Is Nothing Then Return Nothing
                Dim FilteredList As IEnumerable(Of LKQnADocumentViewModel) = GetFilteredLKList()
                If FilteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return FilteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return FilteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.QnADocumentDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) (x.QnADocumentDsc.ToLower.StartsWith(LKFilter.ToLower)) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Dim m_vmLK As ObservableCollection(Of LKQnADocumentViewModel)
    Public Property vmLK As ObservableCollection(Of LKQnADocumentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKQnADocumentViewModel))
            ' Detaching from the old collection before the swap stops ListChanged firing for a
            ' discarded list.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' An index of -1 picks the first filtered item that is shown and not archived; if
            ' there is none, CurrentLKModel becomes Nothing.
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            ' The index counts within vmFilteredLK, not vmLK; an index past the capped end gives
            ' Nothing.
            Me.CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Expects the ID to be present in vmLK; the first matching item is told its lookup
        ' changed.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ' =============================================== '
    ' Set the values.                                 '
    ' =============================================== '
    <DebuggerStepThrough()>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim Proxy As New QnADocumentProxy

        Dim Reply As ServerLKModelListReplyContext(Of LKQnADocumentModel) = Await Proxy.QnADocumentLookupAsync(Predicate, UseMaster)
        If Not Reply.Success Then
            ' A failed reply still replaces vmLK with an empty list, so earlier items are dropped,
            ' and the reply is returned so the caller sees the failure.
            vmLK = New ObservableCollection(Of LKQnADocumentViewModel)
        Else
            vmLK = New ObservableCollection(Of LKQnADocumentViewModel)
            ' Populate the view model from the DTOs
            For Each Item As LKQnADocumentModel In Reply.ModelList
                Dim vm As LKQnADocumentViewModel = New LKQnADocumentViewModel
                vm.LKQnADocumentModel = Item
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If

        ' Raised by hand because vmFilteredLK is computed from vmLK and has no setter of its own.
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is made only when the list is not empty.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return Reply
    End Function

End Class
