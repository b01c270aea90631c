' Holds the genre lookup view models for a lookup list and decides which of them are offered and
' selected. LoadLookupItemsAsync fetches models through GenreProxy, wraps each in an
' LKGenreViewModel linked back to this collection, and replaces vmLK. It then announces
' vmFilteredLK and selects the first shown, unarchived item. vmFilteredLK takes the offered items
' from the base filter result or from LKFilter, and follows EnsembleViewModel's archive and count
' settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class LKGenreViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKGenreViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKGenreViewModel)
        Get
            ' Returns Nothing before the first load. The query below is deferred, so LKFilter and
            ' the archive setting are read each time a consumer enumerates it.
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A list from GetFilteredLKList takes precedence over the LKFilter prefix match;
                ' here it is only capped and, if needed, stripped of archived items.
                Dim filteredLK As IEnumerable(Of LKGenreViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKGenreViewModel))
                If filteredLK IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return filteredLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return filteredLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Otherwise an item matches when GenreDsc starts with LKFilter, compared
                        ' in lower case: filter "ro" matches "Rock" but not "Hard Rock". At most
                        ' LookupTakeNo items are returned.
                        Return vmLK.Where(Function(x) x.GenreDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.GenreDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKGenreViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGenreViewModel))
            ' The handler is detached from the collection being replaced before it is attached to
            ' the new one, so a discarded list no longer raises into this object.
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
        Dim lkViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If lkViewModel IsNot Nothing Then lkViewModel.LookupChanged("") 'We use LookupChanged to invoke
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim p = New GenreProxy()
        Dim vm As LKGenreViewModel
        Dim lkReply = Await p.GenreLookupAsync(Predicate, UseMaster)
        ' A failed request still leaves an empty, non-null vmLK. The reply is returned unchanged
        ' so the caller can inspect Success.
        If Not lkReply.Success Then
            vmLK = New ObservableCollection(Of LKGenreViewModel)
        Else
            vmLK = New ObservableCollection(Of LKGenreViewModel)
            For Each LKModel As LKGenreModel In lkReply.ModelList
                vm = New LKGenreViewModel
                vm.LKGenreModel = LKModel
                ' ParentCollection links each item back to this collection.
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If
        ' The vmLK setter raises a change only for vmLK, so the derived vmFilteredLK is announced
        ' separately.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return lkReply
    End Function

    Public Sub SetSelected(Index As Integer)
        ' With -1, the first filtered item that is shown and not archived is chosen; if the first
        ' item is archived, the second becomes CurrentLKModel. Any other index selects by position
        ' in vmFilteredLK, and an out-of-range index gives Nothing.
        If Index = -1 Then 'We passed -1 to determine that we want to select the first available item
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

End Class
