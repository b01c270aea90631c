' Keeps a lookup list of audition applicant item view models and exposes a filtered view of it to
' bindings. When no list is held, reading vmFilteredLK can start a background prefix search on the
' current filter. LoadLookupItemsAsync fills the list from the proxy, raises the change notice,
' and selects a default item. FilterChanged drops the list so the next read searches again.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKAuditionApplicantItemViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionApplicantItemViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' A search starts only for a filter of at least three characters that
                        ' differs from the one already loading, so a filter such as "Ab" starts
                        ' nothing.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' The search runs in the background while this read returns Nothing;
                            ' the change notice afterwards makes bindings read the loaded list.
                            ' Reads made while a search for the same filter is running start no other.
                            Dim Filter As String = LKFilter
                            ' The filter is copied to a local so that the query and the Finally
                            ' check both use the value from when the search began, even if
                            ' LKFilter changes meanwhile.
                            m_LoadingFilter = Filter
                            Task.Run(Async Function() As Task
                                         Try
                                             ' Single quotes are doubled, so O'Neil becomes
                                             ' O''Neil inside the like clause, and the trailing %
                                             ' matches names that begin with the filter.
                                             Await LoadLookupItemsAsync("AuditionApplicant like '" & Filter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' The marker is cleared only if no newer search has
                                             ' replaced it, so a later filter's search keeps its
                                             ' own marker.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing
                End If

                ' Any list from GetFilteredLKList wins, and the take and archive rules below apply
                ' only when it returns Nothing.
                Dim FilteredList As IEnumerable(Of LKAuditionApplicantItemViewModel) = GetFilteredLKList()

                If FilteredList IsNot Nothing Then
                    Return FilteredList
                Else
                    ' Without IncludeArchive, archived items are removed before Take, so the take
                    ' count covers only unarchived items.
                    If EnsembleViewModel.IncludeArchive Then
                        Return From LK In vmLK Take EnsembleViewModel.LookupTakeNo
                    Else
                        Return From LK In vmLK
                               Where LK.Archive = False Take EnsembleViewModel.LookupTakeNo
                    End If
                End If
            Catch ex As Exception

                ' Any error while building the view gives Nothing, the same result as having no
                ' data.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKAuditionApplicantItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            ' The handler is removed from the old collection before the swap, so that collection
            ' stops calling ListChanged.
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
    Private m_vmLK As ObservableCollection(Of LKAuditionApplicantItemViewModel)
    Private m_LoadingFilter As String

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 picks the first shown, unarchived item. Any other index picks that
        ' position, or Nothing if it is out of range.
        If Index = -1 Then
            CurrentLKModel = (From x In vmFilteredLK
                              Where x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' With no list or no matching ID, nothing happens.
        vmLK?.FirstOrDefault(Function(LK) LK.ID = ID)?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim AuditionApplicantProxy As New AuditionApplicantItemProxy

        Dim srlc As ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel) = Await AuditionApplicantProxy.AuditionApplicantItemLookupAsync(Predicate, UseMaster)

        'Construct LK Collection
        If srlc.Success = False Then
            ' A failed reply still sets an empty collection, so later reads see a list and start
            ' no further search.
            vmLK = New ObservableCollection(Of LKAuditionApplicantItemViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAuditionApplicantItemViewModel)

            For Each i In srlc.ModelList
                vmLK.Add(New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = i, .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is made only when at least one item loaded.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return srlc
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns a new reply without loading anything.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
