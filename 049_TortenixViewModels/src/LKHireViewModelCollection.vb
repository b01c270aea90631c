''' <summary>
''' Keeps a hire lookup list for binding, loaded on demand from the hire proxy. When vmFilteredLK is
''' read with no list, LoadLargeTableLKRecords returns False and the filter has at least three
''' characters, a background load starts for that filter. The load builds a fresh list, assigns
''' vmLK, raises change notices and selects an item. FilterChanged clears vmLK so the next read
''' reloads, and m_LoadingFilter stops the same filter being requested twice while its load runs.
''' </summary>
Public Class LKHireViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim vPrx As Tortenix.DataProxy.HireProxy
        Dim vRep As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKHireModel)
        Dim x As Tortenix.Models.LKHireModel
        Dim y As ViewModels.LKHireViewModel

        vPrx = New Tortenix.DataProxy.HireProxy
        vRep = Await vPrx.HireLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New ObjectModel.ObservableCollection(Of LKHireViewModel)
        ' On failure vmLK gets an empty list rather than Nothing, and the reply is still returned
        ' for the caller to inspect.
        If Not vRep.Success Then
            vmLK = LoadedList
        Else
            For Each x In vRep.ModelList
                y = New LKHireViewModel
                y.LKHireModel = x
                y.ParentCollection = Me
                LoadedList.Add(y)
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' SetSelected(-1) picks the first item that has ShowItem set and is not archived; an empty
        ' list selects nothing.
        If LoadedList.Count > 0 Then
            SetSelected(-1)
        End If
        Return vRep
    End Function


    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function

    Private m_vmLK As ObjectModel.ObservableCollection(Of LKHireViewModel)
    Private m_LoadingFilter As String
    Public Property vmLK As ObjectModel.ObservableCollection(Of LKHireViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LKHireViewModel))
            ' The handler is detached from the old list before the swap, so a replaced collection
            ' no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim LHVM As LKHireViewModel
        If vmLK Is Nothing Then Return
        ' An ID with no matching item changes nothing.
        LHVM = (From LK In vmLK Where LK.ID = ID).FirstOrDefault
        If LHVM IsNot Nothing Then
            LHVM.LookupChanged("")
        End If
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' A filter change during a load leaves no list to select from.
        Dim Items = vmFilteredLK
        If Items Is Nothing Then Return
        ' -1 means "first shown, unarchived item"; any other index beyond the list yields Nothing
        ' through ElementAtOrDefault.
        If Index = -1 Then
            CurrentLKModel = (From x In Items Where x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = Items.ElementAtOrDefault(Index)
        End If
    End Sub

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKHireViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' For example, "ab" starts nothing, while "abc" starts a load, and a
                        ' second read while "abc" is still loading starts no other load.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim sFilter As String = LKFilter
                            m_LoadingFilter = sFilter
                            ' The load is not awaited, so this read returns Nothing, and the
                            ' change notice raised when the load finishes makes the binding read
                            ' again.
                            Task.Run(Function() LoadFilteredItemsAsync(sFilter)).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                Else
                    Dim y As IEnumerable(Of LKHireViewModel) = GetFilteredLKList()
                    If y IsNot Nothing Then
                        Return y
                    Else
                        ' When GetFilteredLKList gives Nothing, the first LookupTakeNo items are
                        ' shown, with archived ones left out unless IncludeArchive is set.
                        If EnsembleViewModel.IncludeArchive Then
                            Return (From x In vmLK Take EnsembleViewModel.LookupTakeNo)
                        Else
                            Return (From x In vmLK Where Not x.Archive Take EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private Async Function LoadFilteredItemsAsync(sFilter As String) As Task
        Try
            ' Quotes are doubled, so O'Brien becomes O''Brien, and the trailing % matches dates
            ' starting with the filter text.
            Await LoadLookupItemsAsync(String.Concat("ApplicationDate like '", If(sFilter, "").Replace("'", "''"), "%'"), False)
        Finally
            ' The marker is cleared even if the load throws, so the same filter can be requested
            ' again, but only if no newer filter has replaced it.
            If m_LoadingFilter = sFilter Then m_LoadingFilter = Nothing
        End Try
        ' A result for a filter that has since changed is dropped.
        If sFilter <> LKFilter Then vmLK = Nothing
        RaisePropertyChanged("vmFilteredLK")

    End Function

    Public Overrides Sub FilterChanged()
        ' With vmLK cleared, the next vmFilteredLK read starts a new load for the current filter.
        vmLK = Nothing
    End Sub
End Class
