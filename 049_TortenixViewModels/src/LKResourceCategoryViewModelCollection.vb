' Holds the resource category lookup list and exposes a filtered, size-limited view of it for
' selection. LoadLookupItemsAsync fills vmLK with one view model per model returned by the proxy,
' announces that vmFilteredLK has changed, and selects a default item. vmFilteredLK applies the
' archive setting and the LookupTakeNo cap, either to a list from GetFilteredLKList or to a prefix
' match on the description.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKResourceCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKResourceCategoryViewModel)
        Get
            Try
                ' No list is loaded yet, so no filtered view exists.
                If vmLK Is Nothing Then Return Nothing

                Dim FilteredList As IEnumerable(Of LKResourceCategoryViewModel) = GetFilteredLKList()

                If Not FilteredList Is Nothing Then

                    If EnsembleViewModel.IncludeArchive Then
                        Return FilteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ' Archived items are excluded unless IncludeArchive is set, and the cap is
                        ' applied after filtering.
                        Return FilteredList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else

                    If EnsembleViewModel.IncludeArchive Then
                        ' A case-insensitive prefix match on the description. For example,
                        ' LKFilter "co" matches "Costumes" but not "Sheet Music".
                        Return vmLK.Where(
                            Function(x) x.ResourceCategoryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(
                            Function(x) x.ResourceCategoryDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If

            Catch ex As Exception

                ' Any failure while filtering yields Nothing rather than an exception to the
                ' binding.
                Return Nothing

            End Try

        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKResourceCategoryViewModel)
    Public Overloads Property vmLK As ObservableCollection(Of LKResourceCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKResourceCategoryViewModel))
            ' The handler moves to the new collection so the old one stops calling into this
            ' object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    Public Overloads Sub SetSelected(Index As Integer)

        If Index = -1 Then

            ' With index -1, the first shown, non-archived filtered item is chosen, or Nothing if
            ' there is none.
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem = True And Not x.Archive).FirstOrDefault

        Else

            Me.CurrentLKModel = Me.vmFilteredLK(Index)

        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' This is a no-op when the list is unloaded or no item has the ID.
        Dim LK = Me.vmLK?.Where(Function(x) x.ID = ID).FirstOrDefault
        LK?.LookupChanged()
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim DC As New ResourceCategoryProxy
        Dim lmrc = Await DC.ResourceCategoryLookupAsync(Predicate, UseMaster)

        If Not lmrc.Success Then
            ' On failure, any earlier items are dropped instead of being kept.
            vmLK = New ObservableCollection(Of LKResourceCategoryViewModel)
        Else
            vmLK = New ObservableCollection(Of LKResourceCategoryViewModel)
            For Each model In lmrc.ModelList
                Dim Item As New LKResourceCategoryViewModel
                With Item
                    .LKResourceCategoryModel = model
                    .ParentCollection = Me
                    vmLK.Add(Item)
                End With
            Next
        End If

        ' vmFilteredLK is computed on each read, so bindings must be told to read it again.
        Me.RaisePropertyChanged("vmFilteredLK")

        ' A default item is selected only when something loaded. The proxy result is returned
        ' whether or not the load succeeded.
        If Me.vmLK.Count > 0 Then Me.SetSelected(-1)

        Return lmrc

    End Function

End Class
