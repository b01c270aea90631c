' Holds lookup rows for audition items and feeds a filtered, size-capped view of them to bindings.
' Reading vmFilteredLK while nothing is loaded can start a background load keyed on the typed
' filter. LoadLookupItemsAsync fills vmLK, raises change notification and selects a first item. A
' shared load counter lets FilterChanged and newer loads discard stale results.
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports System.Linq

Public Class LKAuditionItemViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionItemViewModel)
        Get
            Try
                ' Nothing loaded yet: the getter returns Nothing and may start a load; callers see
                ' rows once the load raises a change for this property.
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Loads only for filters of three or more characters that are not already
                        ' loading, e.g. "ab" starts nothing, "abc" starts one load, and reading
                        ' again during that load starts no second one.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' Copied to a local so the background task uses the filter as it is
                            ' now, not a later LKFilter.
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Function() LoadFilteredItemsAsync(Filter)).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                ' A list from GetFilteredLKList wins; otherwise the first LookupTakeNo rows are
                ' returned, with archived ones dropped unless IncludeArchive is set.
                Dim L As IEnumerable(Of LKAuditionItemViewModel) = GetFilteredLKList()
                If L IsNot Nothing Then
                    Return L
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception yields Nothing, the same result as when nothing is loaded.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKAuditionItemViewModel)
    Private m_LoadingFilter As String
    ''' <summary>
    ''' Load generation counter shared by FilterChanged and LoadLookupItemsAsync, always incremented
    ''' atomically.
    ''' </summary>
    Private m_LoadNo As Integer
    Public Property vmLK As ObservableCollection(Of LKAuditionItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAuditionItemViewModel))
            ' Moves the CollectionChanged handler from the old collection to the new one, so a
            ' replaced collection no longer calls ListChanged.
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

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' -1 picks the first shown, non-archived row; any other index picks that position in
            ' the filtered list, or Nothing if it is out of range.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no rows are loaded or no row has that ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'updated 18-Jun-21
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Bumping the counter makes any load in flight discard its result, and clearing vmLK makes the
    ''' next read of vmFilteredLK start a fresh load.
    ''' </summary>
    Public Overrides Sub FilterChanged()
        'updated 18-Jun-21
        System.Threading.Interlocked.Increment(m_LoadNo)
        vmLK = Nothing
    End Sub

    Private Async Function LoadFilteredItemsAsync(Filter As String) As Task
        'previously called GetDBItems
        'updated 29-Oct-20
        Try
            ' Doubling single quotes keeps the filter inside the SQL string literal, and the
            ' trailing % makes it a prefix match; e.g. O'Br becomes AuditionItemDsc like 'O''Br%'.
            Await LoadLookupItemsAsync(String.Concat("AuditionItemDsc like '", Filter.Replace("'", "''"), "%'"), False)
        Finally
            ' Cleared only if no newer filter has taken over, so a newer load in flight still
            ' blocks duplicates.
            If Filter = m_LoadingFilter Then m_LoadingFilter = Nothing
        End Try
        RaisePropertyChanged("vmFilteredLK")
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim SR As ServerLKModelListReplyContext(Of LKAuditionItemModel)
        Dim pxy As New AuditionItemProxy
        ' Takes a generation number before the await; e.g. this load gets 5, a FilterChanged
        ' during the await moves the counter to 6, and the reply is returned without touching
        ' vmLK.
        Dim LoadNo As Integer = System.Threading.Interlocked.Increment(m_LoadNo)
        SR = Await pxy.AuditionItemLookupAsync(Predicate, UseMaster)
        ' A newer load or a filter change supersedes this result.
        If LoadNo <> m_LoadNo Then Return SR

        If Not SR.Success Then
            ' A failed load leaves an empty collection rather than Nothing, so vmFilteredLK starts
            ' no further load until FilterChanged clears it.
            vmLK = New ObservableCollection(Of LKAuditionItemViewModel)
        Else
            Dim vmTemp As LKAuditionItemViewModel

            vmLK = New ObservableCollection(Of LKAuditionItemViewModel)
            For Each LK As LKAuditionItemModel In SR.ModelList
                vmTemp = New LKAuditionItemViewModel
                vmTemp.LKAuditionItemModel = LK
                ' Each row gets this collection as its parent.
                vmTemp.ParentCollection = Me
                vmLK.Add(vmTemp)
            Next LK
        End If

        RaisePropertyChanged("vmFilteredLK")
        ' A selection is made only when rows exist.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return SR
    End Function

    ''' <summary>
    ''' Loads nothing and returns a new reply at once; rows arrive later through the filtered path.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        'updated 29-Oct-20
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
