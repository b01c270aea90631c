' Keeps a lookup list of contact activity view models that is loaded on demand from a proxy and
' shown through a filtered view. While the list is absent, reading vmFilteredLK may start a
' background load keyed by the current filter text and returns Nothing until that load replaces
' vmLK and raises a change notice for the filtered view. Changing the filter discards the list so
' the next read reloads it, and each load selects an initial item.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Public Class LKContactActivityItemViewModelCollection
	Inherits LKBaseViewModelCollection


    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKContactActivityItemViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    ' Reads made while a search for the same filter is running start no other.
                    If (LoadLargeTableLKRecords() = False) AndAlso (Me.LKFilter.Length >= 3) AndAlso Me.LKFilter <> m_LoadingFilter Then
                        ' The filter is copied so the closure searches the text as it was at
                        ' request time, even if LKFilter changes before the task runs.
                        Dim Filter As String = Me.LKFilter
                        m_LoadingFilter = Filter
                        Task.Run(Async Function()
                                     Try
                                         ' Quotes are doubled and a trailing % added, so O'Neil
                                         ' becomes the prefix match 'O''Neil%'.
                                         Await LoadLookupItemsAsync("ContactActivity like " + "'" + Filter.Replace("'", "''") + "%'")
                                     Finally
                                         ' The marker is cleared only if no newer filter has
                                         ' replaced it, so a newer running search keeps its guard;
                                         ' this runs even when the load throws.
                                         If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                     End Try
                                     RaisePropertyChanged("vmFilteredLK")
                                 End Function).ConfigureAwait(False)
                    End If
                    ' Nothing here means "not loaded yet"; callers get the list after the change
                    ' notice.
                    Return Nothing
                End If
                ' The base list wins; if it is Nothing, the first LookupTakeNo items are shown,
                ' with archived items dropped unless IncludeArchive is set.
                Dim tempLK As IEnumerable(Of LKContactActivityItemViewModel) = Me.GetFilteredLKList()
                If tempLK IsNot Nothing Then
                    Return tempLK
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Errors are asserted in debug builds and reported as Nothing, like an unloaded
                ' list.
                Debug.Assert(False, ex.Message)
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKContactActivityItemViewModel)
    Private m_LoadingFilter As String
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one.
    ''' </summary>
    Public Property vmLK() As ObservableCollection(Of LKContactActivityItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set

            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = Value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Set access for selected  LK model
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Public Sub SetSelected(Index As Integer)
        Dim filteredLK As IEnumerable(Of LKContactActivityItemViewModel) = Me.vmFilteredLK
        If filteredLK Is Nothing Then Return
        ' -1 picks the first shown, non-archived item; other values index the filtered sequence,
        ' not vmLK.
        If Index = -1 Then
            Me.CurrentLKModel = filteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            Me.CurrentLKModel = filteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If Me.vmLK Is Nothing Then Return
        ' Only the item with the matching ID is told to refresh; unknown IDs are ignored.
        Dim vmLKModel As LKContactActivityItemViewModel = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()
        If vmLKModel IsNot Nothing Then vmLKModel.LookupChanged()
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next vmFilteredLK read start a reload for the new filter.
        Me.vmLK = Nothing
    End Sub

	''' <summary>
	''' Load lookups
	''' </summary>
	''' <param name="Predicate"></param>
	''' <param name="UseMaster"></param>
	''' <returns></returns>
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        'LK data proxy as DB interface for data manipulation
        Dim LkProxy As New ContactActivityItemProxy

        'Get lookups from server
        Dim lkReply As ServerLKModelListReplyContext(Of LKContactActivityItemModel) = Await _
            LkProxy.ContactActivityItemLookupAsync(Predicate, UseMaster)

        'Evaluate
        If lkReply.Success = False Then
            ' A failed reply still yields an empty collection, so vmFilteredLK no longer starts
            ' loads until the filter changes.
            Me.vmLK = New ObservableCollection(Of LKContactActivityItemViewModel)
        Else
            'Create vm LK lookups collection
            Me.vmLK = New ObservableCollection(Of LKContactActivityItemViewModel)
            For Each ContactActivityItem As LKContactActivityItemModel In lkReply.ModelList
                Me.vmLK.Add(New LKContactActivityItemViewModel With {.LKContactActivityItemModel = ContactActivityItem,
                                                                                       .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")

        'Set initial LK selected
        If Me.vmLK.Count > 0 Then SetSelected(-1)

        Return lkReply

    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Nothing is loaded up front; loading waits for the filter-driven path.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


End Class
