' Keeps a lookup list of study members that is fetched from the server proxy only once the filter
' text is long enough, and exposes a capped, archive-aware view of it for binding. When vmLK is
' Nothing, reading vmFilteredLK starts a background LoadLookupItemsAsync with a prefix predicate.
' That load replaces vmLK, raises vmFilteredLK and selects the first shown, unarchived item.
' FilterChanged clears vmLK, so the next read searches again.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Public Class LKStudyMemberViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing list; Nothing means no result is loaded for the current filter.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKStudyMemberViewModel)
    ''' <summary>
    ''' Filter text of the search now running, or Nothing when none is.
    ''' </summary>
    Private m_LoadingFilter As String

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKStudyMemberViewModel)
        Get
            Try
                If (vmLK Is Nothing) Then
                    ' When LoadLargeTableLKRecords returns True, no search starts here.
                    If Not LoadLargeTableLKRecords() Then
                        ' With fewer than three letters typed, nothing is requested and the list
                        ' stays empty.
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' Copied to a local so the task checks the filter it actually searched
                            ' for, even if LKFilter changes meanwhile.
                            Dim RequestedFilter As String = LKFilter
                            m_LoadingFilter = RequestedFilter
                            Task.Run(Async Function()
                                         Try
                                             ' Quotes are doubled, so the filter "O'Ne" gives the
                                             ' predicate Study like 'O''Ne%'.
                                             Await Me.LoadLookupItemsAsync("Study like '" & RequestedFilter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' Cleared only if no newer search has replaced the
                                             ' marker.
                                             If m_LoadingFilter = RequestedFilter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' If typing went on during the load, the result is
                                         ' discarded so the next read searches with the current
                                         ' filter.
                                         If RequestedFilter <> Me.LKFilter Then
                                             vmLK = Nothing
                                         End If
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Callers see Nothing until the load raises vmFilteredLK.
                    Return Nothing
                End If
                ' A non-Nothing result from GetFilteredLKList is returned instead of the capped
                ' list below.
                Dim FilteredList As IEnumerable(Of LKStudyMemberViewModel) = GetFilteredLKList()
                If FilteredList IsNot Nothing Then
                    Return FilteredList
                End If
                If EnsembleViewModel.IncludeArchive Then
                    ' The cap applies after filtering: with LookupTakeNo 50 and 200 items, 50 are
                    ' returned.
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception is treated the same as having no list.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKStudyMemberViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKStudyMemberViewModel))
            ' The handler moves with the list, so a replaced list stops notifying this collection.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        ' A filter change during a load leaves no list to select from.
        Dim Items = vmFilteredLK
        If Items Is Nothing Then Return
        If Index = -1 Then
            ' Index -1 picks the first shown, unarchived item, or Nothing if there is none.
            CurrentLKModel = Items.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' Index must lie within the filtered sequence, or an exception is thrown.
            CurrentLKModel = Items(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim LKVM As LKStudyMemberViewModel
        ' vmLK may already be Nothing after a filter change, and then nothing is refreshed.
        LKVM = vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault
        LKVM?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim LKProxy As New StudyMemberProxy
        Dim LKReplyContext As ServerLKModelListReplyContext(Of LKStudyMemberModel)
        LKReplyContext = Await LKProxy.StudyMemberLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New ObservableCollection(Of LKStudyMemberViewModel)
        If Not LKReplyContext.Success Then
            ' A failed reply stores an empty list rather than Nothing, so vmFilteredLK does not
            ' start the search again.
            vmLK = LoadedList
        Else
            For Each LKModel In LKReplyContext.ModelList
                Dim vmLKModel As New LKStudyMemberViewModel
                vmLKModel.LKStudyMemberModel = LKModel
                vmLKModel.ParentCollection = Me
                LoadedList.Add(vmLKModel)
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        If LoadedList.Count > 0 Then
            SetSelected(-1)
        End If
        Return LKReplyContext
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns a new reply without calling the server.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
