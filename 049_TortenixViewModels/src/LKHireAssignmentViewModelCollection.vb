' Keeps a lookup list of hire assignment view models that loads on demand, and exposes a filtered,
' size-limited view of it for binding. Reading vmFilteredLK with no list loaded either loads
' through LoadLargeTableLKRecords or, when that returns False and the filter has three or more
' characters, starts a background load for that filter text. Each load replaces vmLK and raises
' vmFilteredLK so the view reads again. FilterChanged clears vmLK so that the next read reloads.
' m_LoadingFilter holds the text being fetched, so repeated reads with the same filter start no
' duplicate loads.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKHireAssignmentViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKHireAssignmentViewModel)
    Private m_LoadingFilter As String
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKHireAssignmentViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        ' -- Load via LKFilter if String length is 3 or more chars
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' The filter is copied into a local so the task gets the text as it
                            ' was now, even if LKFilter changes before the task runs.
                            Dim sFilter As String = LKFilter
                            m_LoadingFilter = sFilter
                            ' The task is not awaited. Its result arrives later through the
                            ' vmFilteredLK change notification.
                            Task.Run(Function() LoadFilteredLookupItemsAsync(sFilter)).ConfigureAwait(False)
                        End If
                    End If
                    ' Nothing means no list is loaded yet, so every caller must allow for it.
                    Return Nothing
                Else
                    Dim _filtered As IEnumerable(Of LKHireAssignmentViewModel) = Nothing
                    _filtered = GetFilteredLKList()
                    If _filtered IsNot Nothing Then
                        Return _filtered
                    Else
                        ' With no filtered list, the first LookupTakeNo items are returned, and
                        ' archived items are dropped unless IncludeArchive is set.
                        If EnsembleViewModel.IncludeArchive Then
                            Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKHireAssignmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKHireAssignmentViewModel))
            ' The handler is removed from the old list so that only the current list stays hooked.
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
        ' A filter change during a load leaves no list to select from.
        Dim Items = vmFilteredLK
        If Items Is Nothing Then Return
        ' An index of -1 picks the first item that is shown and not archived. An index past the
        ' end gives Nothing.
        If Index = -1 Then
            CurrentLKModel = Items.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = Items.ElementAtOrDefault(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Return
        Dim m_fLVM As LKHireAssignmentViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If m_fLVM IsNot Nothing Then
            m_fLVM.LookupChanged("")
        End If
    End Sub
    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub
    Private Async Function LoadFilteredLookupItemsAsync(sFilter As String) As Task
        Try
            ' Quotes are doubled and % is appended for a prefix match: AB'C becomes DateProvided
            ' like 'AB''C%'.
            Await LoadLookupItemsAsync("DateProvided like '" & Replace(sFilter, "'", "''") & "%'", False)
        Finally
            ' The marker is cleared only if no newer filter has replaced it, so a newer load still
            ' in progress keeps its guard.
            If m_LoadingFilter = sFilter Then m_LoadingFilter = Nothing
        End Try
        ' A result for a filter that has since changed is dropped.
        If sFilter <> LKFilter Then vmLK = Nothing
        RaisePropertyChanged("vmFilteredLK")
    End Function


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim m_bllProxy As New Tortenix.DataProxy.HireAssignmentProxy
        Dim m_repCONCmessage = Await m_bllProxy.HireAssignmentLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New ObservableCollection(Of LKHireAssignmentViewModel)
        ' A failed reply still stores an empty list, so vmLK is not Nothing and reads do not start
        ' another load.
        If m_repCONCmessage.Success = False Then
            vmLK = LoadedList
        Else
            For Each _tDSP As LKHireAssignmentModel In m_repCONCmessage.ModelList
                Dim m_vmLKDSP As New LKHireAssignmentViewModel With {.LKHireAssignmentModel = _tDSP, .ParentCollection = Me}
                LoadedList.Add(m_vmLKDSP)
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' A selection is made only when items were loaded.
        If LoadedList.Count > 0 Then
            SetSelected(-1)
        End If
        Return m_repCONCmessage
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Returns an empty reply without loading anything.
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext())
    End Function
End Class
