' Holds the loaded ward view models and exposes a filtered, size-limited view of them for lookup
' lists. LoadLookupItemsAsync fetches wards from WardProxy and wraps each one in an
' LKWardViewModel linked back to this collection. It then replaces vmLK, raises a change for
' vmFilteredLK, and selects a default item through SetSelected. The vmLK setter moves the
' CollectionChanged subscription from the old list to the new one.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels

Public Class LKWardViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKWardViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                ' A list from GetFilteredLKList takes precedence; the local prefix filter is used
                ' only when it returns Nothing.
                Dim FilteredList As IEnumerable(Of LKWardViewModel) = GetFilteredLKList()

                If FilteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return FilteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return FilteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else

                    If EnsembleViewModel.IncludeArchive Then
                        ' The match is a case-insensitive prefix test: with LKFilter "no", "North"
                        ' and "NORTHGATE" match but "Snow" does not. Results are capped at
                        ' LookupTakeNo.
                        Return vmLK.Where(Function(x) x.WardDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.WardDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If

                End If
            Catch ex As Exception
                ' Any exception while filtering is swallowed, and Nothing is returned as if no
                ' list were loaded.
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKWardViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKWardViewModel))

            ' Detaching from the previous collection stops it from still calling ListChanged after
            ' being replaced.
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
    Private m_vmLK As ObservableCollection(Of LKWardViewModel)
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)

        ' An index of -1 picks the first shown, non-archived item, or Nothing if none qualifies.
        ' Any other index refers to the filtered view, not to vmLK.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        ' An ID that is not in vmLK is ignored.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim proxy As New Tortenix.DataProxy.WardProxy

        Dim reply = Await proxy.WardLookupAsync(Predicate, UseMaster)

        If Not reply.Success Then
            ' A failed reply still installs a new empty collection, so an earlier list is cleared.
            vmLK = New ObservableCollection(Of LKWardViewModel)
        Else
            vmLK = New ObservableCollection(Of LKWardViewModel)

            For Each LKDataModel As Models.LKWardModel In reply.ModelList
                Dim vm As New LKWardViewModel
                vm.LKWardModel = LKDataModel
                ' Each item keeps a reference back to this collection.
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If

        ' vmFilteredLK is computed on demand, so its change is raised explicitly once the new list
        ' is in place.
        RaisePropertyChanged("vmFilteredLK")

        'Try to inject the initial item
        If vmLK.Count > 0 Then
            SetSelected(-1)

        End If


        ' The proxy reply is returned whether or not the load succeeded.
        Return reply
    End Function
End Class
