' Keeps a filter-driven list of pupil school lookup items for binding. Reading vmFilteredLK with
' no list loaded starts a background LoadLKItems once the filter has at least three characters.
' LoadLKItems calls LoadLookupItemsAsync, which wraps each returned model, replaces vmLK and
' raises a change on vmFilteredLK so the binding reads again. FilterChanged clears vmLK so that
' the next read loads again.
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Tortenix.Models

Public Class LKPupilSchoolViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKPupilSchoolViewModel)
    ''' <summary>
    ''' Filter of the search in progress, or Nothing when none runs; set before the task starts and
    ''' cleared in LoadLKItems' Finally block.
    ''' </summary>
    Private m_LoadingFilter As String
#Region "Properties"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKPupilSchoolViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() Then
                        Return Nothing
                    Else
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            ' Copying LKFilter into a local makes the task search for the value
                            ' read now, even if the filter changes before it runs.
                            Task.Run(Function() LoadLKItems(Filter)).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                ' A non-null result from GetFilteredLKList wins; otherwise the first LookupTakeNo
                ' items are returned, with archived ones included only when IncludeArchive is set.
                Dim FilteredList As IEnumerable(Of LKPupilSchoolViewModel) = GetFilteredLKList()
                If FilteredList IsNot Nothing Then
                    Return FilteredList
                End If
                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                End If
                Return vmLK.Where(Function(x) (Not x.Archive)).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKPupilSchoolViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKPupilSchoolViewModel))
            'Remove handler for oldObservableCollection 
            If (Not (m_vmLK Is Nothing)) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value

            'Add handler for newObservableCollection 
            If (Not (m_vmLK Is Nothing)) Then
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
        ' Index -1 picks the first shown, non-archived item, or Nothing if none; other values
        ' index into the filtered sequence.
        If Index = -1 Then
            Me.CurrentLKModel = Items.Where(Function(x) (x.ShowItem And x.Archive = False)).FirstOrDefault
        Else
            CurrentLKModel = Items(Index)
        End If
    End Sub
#End Region
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim LK = vmLK?.Where(Function(x) (x.ID = ID)).FirstOrDefault
        If LK IsNot Nothing Then LK.LookupChanged()
    End Sub
    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    Private Async Function LoadLKItems(Filter As String) As Task
        Try
            ' Doubling single quotes keeps the filter inside the literal, and % makes it a prefix
            ' match, so "abc" becomes SchoolID like 'abc%'.
            Await LoadLookupItemsAsync("SchoolID like '" & Filter.Replace("'", "''") & "%'")
        Finally
            ' The slot is cleared only if no newer search has taken it, whether the load succeeded
            ' or threw.
            If Filter = m_LoadingFilter Then m_LoadingFilter = Nothing
        End Try
        ' Items loaded for a filter that has since changed are dropped, so the next read loads
        ' for the current filter.
        If Filter <> LKFilter Then vmLK = Nothing
        RaisePropertyChanged("vmFilteredLK")
    End Function


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim PupilSchoolProxy As New PupilSchoolProxy
        Dim vmList = Await PupilSchoolProxy.PupilSchoolLookupAsync(Predicate, UseMaster)
        Dim LoadedList As New ObservableCollection(Of LKPupilSchoolViewModel)
        If vmList.Success Then
            For Each LK In vmList.ModelList
                Dim vm As New LKPupilSchoolViewModel With {.LKPupilSchoolModel = LK, .ParentCollection = Me}
                LoadedList.Add(vm)
            Next
            vmLK = LoadedList
        Else
            ' A failed reply still sets an empty collection, so readers see no items and start no
            ' new load until the filter changes.
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' SetSelected reads vmFilteredLK, which now returns the new list.
        If LoadedList.Count > 0 Then
            SetSelected(-1)
        End If
        Return vmList
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Dim SRC = Await Task.FromResult(New ServerReplyContext)
        Return SRC
    End Function

End Class
