' Provides a school lookup list that is fetched from the server on demand and narrowed by the
' typed filter. Reading vmFilteredLK starts a background load when no source list is held.
' LoadLookupItemsAsync stores the result in vmLK and raises a change so the list is read again.
' FilterChanged clears vmLK, which makes the next read start over.
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKSchoolViewModelCollection
    Inherits LKBaseViewModelCollection
    'Used to provide Filtered list based on user input
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKSchoolViewModel)
        Get
            ' Any exception while building the result yields Nothing, the same value returned
            ' while the list is unloaded.
            Try
                If vmLK Is Nothing Then
                    ' The filter-based server search below runs only when LoadLargeTableLKRecords
                    ' returns False.
                    If Not LoadLargeTableLKRecords() Then
                        ' The server is only asked once at least 3 characters are typed. Shorter
                        ' input leaves the list unloaded.
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' The filter is copied so the task compares against the value it
                            ' searched for, not whatever LKFilter holds when the task finishes.
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes in the filter are doubled so they
                                             ' stay inside the quoted pattern, and the trailing %
                                             ' matches names that start with the filter.
                                             Await LoadLookupItemsAsync("ContactName like '" & Filter.Replace("'", "''") & "%'")
                                         Finally
                                             ' The guard is cleared only if no newer search has
                                             ' taken it, so an older search that finishes late
                                             ' leaves a running search's guard in place.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' Schools loaded for a filter that has since changed are
                                         ' dropped, so the next read loads for the current filter.
                                         If Filter <> LKFilter Then vmLK = Nothing
                                         ' This is raised after the stale check, so the next read
                                         ' either uses the new list or starts a load for the
                                         ' current filter.
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Nothing is returned while loading, and the change raised after the load
                    ' prompts another read.
                    Return Nothing
                End If
                ' The cast succeeds because the query's elements are LKSchoolViewModel and
                ' IEnumerable(Of T) is covariant.
                Dim FilteredResults As IEnumerable(Of LKSchoolViewModel) = TryCast(GetFilteredLKList(), IEnumerable(Of LKSchoolViewModel))

                ' ToList runs the deferred query once, so a later change to LKFilter does not
                ' alter a result that has already been handed out.
                If FilteredResults IsNot Nothing Then Return FilteredResults.ToList()
                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    'Used to store the source list for the lookup
    Private m_vmLK As ObservableCollection(Of LKSchoolViewModel)
    ''' <summary>
    ''' Holds the filter of the search in progress, or Nothing, so repeated reads do not start
    ''' duplicate searches.
    ''' </summary>
    Private m_LoadingFilter As String

    Public Property vmLK As ObservableCollection(Of LKSchoolViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSchoolViewModel))
            ' The handler moves from the old collection to the new one, so a replaced list stops
            ' raising into this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
                If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy = New SchoolProxy
        Dim results = Await proxy.SchoolLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New ObservableCollection(Of LKSchoolViewModel)
        ' A failed reply still stores an empty list, so vmLK is not Nothing and the next read
        ' filters it instead of querying again.
        If Not results.Success Then
            vmLK = LoadedList
        Else
            For Each itm In results.ModelList
                Dim newLKItem = New LKSchoolViewModel
                newLKItem.LKSchoolModel = itm
                newLKItem.ParentCollection = Me
                LoadedList.Add(newLKItem)
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection is skipped when nothing was loaded.
        If LoadedList.Count > 0 Then SetSelected(-1)
        Return results
    End Function

    ''' <summary>
    ''' -1 picks the first shown, non-archived item. Other indexes pick that position, and
    ''' ElementAtOrDefault gives Nothing when out of range, e.g. index 5 of 3 items.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        Dim items = vmFilteredLK
        If items Is Nothing Then Return
        If Index = -1 Then
            CurrentLKModel = items.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = items.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Before any load vmLK is Nothing, and the null-conditional then leaves nothing to
        ' refresh.
        Dim rvItem = vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault
        rvItem?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    'Used to generate the filtered list that will be presented to the ui control
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' The filter's shape picks the match: a filter containing @ matches emails by substring
        ' and names by prefix.
        If LKFilter.Contains("@") Then
            Dim rt = vmLK.Where(Function(x) x.Email.ToLower.Contains(LKFilter.ToLower) Or x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
            Return rt
        ElseIf Not Regex.IsMatch(LKFilter, "[a-zA-Z]+") And LKFilter.Length > 5 Then
            Dim rt = vmLK.Where(Function(x) _
                                    x.LandLine1.Replace(" ", "").ToLower.StartsWith(LKFilter.Replace(" ", "")) Or
                                    x.DFENumber.Replace(" ", "").ToLower.StartsWith(LKFilter.Replace(" ", ""))).Take(EnsembleViewModel.LookupTakeNo)
            Return rt
        Else
            ' Any other filter is a case-insensitive prefix match on ContactName.
            Dim rt = vmLK.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
            Return rt
        End If
    End Function


    ''' <summary>
    ''' Nothing is loaded up front, and the empty reply leaves loading to vmFilteredLK.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
