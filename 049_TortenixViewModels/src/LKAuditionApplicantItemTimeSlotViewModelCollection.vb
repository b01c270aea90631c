' Holds the lookup list of time-slot view models and serves a filtered, capped view of it to the
' UI. vmFilteredLK is the read path: while vmLK is Nothing, it may start a background search keyed
' on the typed filter and returns Nothing. LoadLookupItemsAsync later fills vmLK, raises change
' notifications and selects a first item. FilterChanged clears vmLK so the next read starts a new
' search. m_LoadingFilter is shared between the getter and the background task to keep repeated
' reads from starting duplicate searches.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels

Public Class LKAuditionApplicantItemTimeSlotViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Constructor"
#End Region

    ''' <summary>
    ''' Backing list. It is replaced only through the vmLK setter, so the CollectionChanged handler
    ''' always follows the current instance.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKAuditionApplicantItemTimeSlotViewModel)
    ''' <summary>
    ''' Filter text of the search in flight, or Nothing when none is running.
    ''' </summary>
    Private m_LoadingFilter As String

#Region "Methods"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionApplicantItemTimeSlotViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    ' When LoadLargeTableLKRecords returns False, a search starts only for filters
                    ' of at least three characters. For example, typing 'ab' starts none, while
                    ' 'abc' does.
                    If Not LoadLargeTableLKRecords() Then
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' Copying the filter into a local means the task searches with the
                            ' text seen now, even if LKFilter changes before it runs.
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes are doubled before the text is placed
                                             ' inside the quoted like pattern. The trailing %
                                             ' makes the search a prefix match.
                                             Await LoadLookupItemsAsync("AuditionItemTimeSlot like '" + Filter.Replace("'", "''") + "%'")
                                         Finally
                                             ' The marker is cleared only if no newer search has
                                             ' replaced it, so a later filter's in-flight guard is
                                             ' left intact.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' Asks the UI to read vmFilteredLK again now that the
                                         ' load has finished.
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Nothing here means no data yet. The UI receives the list through the later
                    ' property-changed notification.
                    Return Nothing
                End If

                Dim flk = GetFilteredLKList()
                If flk IsNot Nothing Then
                    Return flk
                Else
                    ' Without a custom filtered list, archived items are dropped unless
                    ' IncludeArchive is set. At most LookupTakeNo items are returned.
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception in the getter yields Nothing, the same result as the not-loaded
                ' case.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKAuditionApplicantItemTimeSlotViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAuditionApplicantItemTimeSlotViewModel))
            ' Detaching from the old collection before replacing it keeps a discarded list from
            ' still calling ListChanged.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        ' An index of -1 selects the first shown, non-archived item, or Nothing if there is none.
        ' Any other index is taken by position in the filtered view.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        If vmLK Is Nothing Then Return
        ' Only an item already in the loaded list is told to refresh. An unknown ID is ignored.
        Dim LK = (From a In vmLK Where a.ID = ID).FirstOrDefault()
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Dropping the list, rather than refiltering it, makes the next vmFilteredLK read start a
        ' new search.
        vmLK = Nothing
    End Sub

#End Region

#Region "Functions"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New AuditionApplicantItemTimeSlotProxy
        Dim SLR = Await proxy.AuditionApplicantItemTimeSlotLookupAsync(Predicate, UseMaster)
        ' A failed lookup still leaves an empty, non-Nothing list, so vmFilteredLK does not start
        ' another search for the same filter.
        If SLR.Success = False Then
            vmLK = New ObservableCollection(Of LKAuditionApplicantItemTimeSlotViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAuditionApplicantItemTimeSlotViewModel)
            For Each item In SLR.ModelList
                vmLK.Add(New LKAuditionApplicantItemTimeSlotViewModel With {.LKAuditionApplicantItemTimeSlotModel = item, .ParentCollection = Me})
            Next
        End If


        RaisePropertyChanged("vmFilteredLK")
        ' A first item is selected only when something was loaded. The proxy reply is returned
        ' either way.
        If Me.vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return SLR
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Completes at once with a new ServerReplyContext and loads nothing, so rows arrive only
        ' through LoadLookupItemsAsync.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
