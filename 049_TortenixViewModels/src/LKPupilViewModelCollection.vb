' Holds a pupil lookup that is fetched from the server by typed filter and then served as a
' capped, filtered view. Reading vmFilteredLK with no list held may start a background load
' through LoadLookupItemsAsync and return Nothing for now. The load builds a new list, assigns
' vmLK and raises change notices so the view reads again. FilterChanged clears vmLK, which forces
' the next read to load again. m_LoadingFilter is shared by the reading code and the load task so
' that one filter starts only one search.
Imports Zendevio.ViewModels.Lookups
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Public Class LKPupilViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObjectModel.ObservableCollection(Of LKPupilViewModel)
    ''' <summary>
    ''' Filter whose search is running, or Nothing; the task's Finally clears it only if it still
    ''' names that task's filter.
    ''' </summary>
    Private m_LoadingFilter As String

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKPupilViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' The task keeps this copy so it can later compare it with LKFilter
                            ' and learn whether the user typed on.
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             ' Quotes are doubled for the predicate, so typing
                                             ' O'Br gives PupilNo like 'O''Br%'.
                                             Await LoadLookupItemsAsync("PupilNo like '" & Filter.Replace("'", "''") & "%'", False)
                                         Finally
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' Pupils loaded for a filter that has since changed are
                                         ' dropped, so the next read loads for the current filter.
                                         If Filter <> LKFilter Then vmLK = Nothing
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    ' Nothing means no list yet; the notice raised by the task brings the view
                    ' back once loading ends.
                    Return Nothing
                End If
                Dim FilteredLK As IEnumerable(Of LKPupilViewModel) = GetFilteredLKList()
                ' The filtered list is copied with ToList, so the result does not change when vmLK
                ' changes later.
                If FilteredLK IsNot Nothing Then
                    'Case Look up has a filter so use it 
                    Return FilteredLK.ToList()
                Else
                    ' Without a filtered list, at most LookupTakeNo pupils are shown, and archived
                    ' ones only when IncludeArchive is set.
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any failure looks the same to callers as a list that has not loaded yet.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObjectModel.ObservableCollection(Of LKPupilViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of LKPupilViewModel))
            ' The handler is taken off the old list first, so a replaced list no longer calls into
            ' this collection.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' A filter change during a load leaves no list to select from.
        Dim Items = vmFilteredLK
        If Items Is Nothing Then Return
        ' An index of -1 picks the first pupil that is shown and not archived; any other index is
        ' a position in the filtered list.
        If Index = -1 Then
            CurrentLKModel = Items.Where(Function(x) x.ShowItem = True And Not x.Archive = True).FirstOrDefault
        Else
            CurrentLKModel = Items(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when no list is held or no pupil has this ID.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK start a search for the new filter.
        vmLK = Nothing
    End Sub

    Public Sub New()
        Me.HelpPopupEnabled = True
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _proxy As New PupilProxy()
        Dim ModelListReply As ServerLKModelListReplyContext(Of LKPupilModel) = Await _proxy.PupilLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New ObjectModel.ObservableCollection(Of LKPupilViewModel)
        If ModelListReply.Success = False Then
            ' A failed reply still sets an empty list, so reads stop starting new searches for
            ' this filter.
            vmLK = LoadedList
        Else
            For Each LK As LKPupilModel In ModelListReply.ModelList
                LoadedList.Add(New LKPupilViewModel With {.LKPupilModel = LK, .ParentCollection = Me})
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' A pupil is picked only when some arrived, since an empty list has nothing to select.
        If LoadedList.Count > 0 Then SetSelected(-1)
        Return ModelListReply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Nothing is loaded up front; pupils load only when a filter is typed.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        'Supports typing the start of the first and last name separated by a space
        If LKFilter.Contains(" ") Then
            ' The filter is split at its first space only, so "an van d" matches first names
            ' starting "an" and last names starting "van d", ignoring case.
            Dim FirstName As String = LKFilter.Substring(0, LKFilter.IndexOf(" ")).ToLower
            Dim LastName As String = LKFilter.Substring(LKFilter.IndexOf(" ") + 1).ToLower
            Return vmLK.Where(Function(x) x.FirstName.ToLower.StartsWith(FirstName) And x.LastName.ToLower.StartsWith(LastName)).Take(EnsembleViewModel.LookupTakeNo)
        End If
        'Leave this one here intentionally so that this collection overrides the base.
        Return vmLK.Where(Function(x) x.LastName.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        'Leave this one here intentionally so that this collection overrides the base.
        Return "Start typing the first few characters of the Pupils Last Name or The First few of the First and Last both separated by a space to filter this list."
    End Function

End Class
