' Loads tuition applicant lookup items whose PupilID starts with the typed filter and exposes a
' capped, archive-aware view of them. Reading vmFilteredLK while no list is held may start a
' background load and returns Nothing until that load swaps in a new list and raises a change
' notification, which prompts a fresh read. FilterChanged clears the list so that the next read
' reloads. The getter and the background task share m_LoadingFilter so that the same filter is not
' loaded twice at once.
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKTuitionApplicantViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKTuitionApplicantViewModel)
    ''' <summary>
    ''' Holds the filter whose load is running. Each task resets it only if it still holds that
    ''' task's own filter, so a newer load's marker is kept.
    ''' </summary>
    Private m_LoadingFilter As String
    Public Sub New()
    End Sub
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKTuitionApplicantViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    ' A filtered load starts only when LoadLargeTableLKRecords returns False.
                    ' Otherwise the getter returns Nothing.
                    If LoadLargeTableLKRecords() = False Then
                        ' e.g 3 characters.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' Copied so that the predicate, the marker and the stale check all use
                            ' the filter as it was when the load began.
                            Dim vFilter As String = LKFilter
                            m_LoadingFilter = vFilter
                            Task.Run(Async Function()
                                         Try
                                             ' Quotes are doubled so the filter stays one literal,
                                             ' e.g. ab'c gives PupilID like 'ab''c%'.
                                             Await LoadLookupItemsAsync("PupilID like '" & vFilter.Replace("'", "''") & "%'", False)
                                         Finally
                                             Threading.Interlocked.CompareExchange(m_LoadingFilter, Nothing, vFilter)
                                         End Try
                                         ' Applicants loaded for a filter that has since changed are
                                         ' dropped, so the next read loads for the current filter.
                                         If vFilter <> LKFilter Then vmLK = Nothing
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If

                    End If
                    Return Nothing
                End If

                ' When GetFilteredLKList gives Nothing, the fallback caps the list at LookupTakeNo
                ' and skips archived items unless IncludeArchive is True.
                Dim vLK As IEnumerable(Of LKTuitionApplicantViewModel) = GetFilteredLKList()
                If vLK Is Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                Else
                    Return vLK
                End If


            Catch ex As Exception

            End Try
            Return Nothing
        End Get
    End Property

    Public Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKTuitionApplicantViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of LKTuitionApplicantViewModel))
            ' The handler moves with the collection, so events from a replaced collection no
            ' longer reach this instance.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Overloads Sub SetSelected(Index As Integer)
        ' A filter change during a load leaves no list to select from.
        Dim Items = vmFilteredLK
        If Items Is Nothing Then Return
        If Index = -1 Then
            ' With -1, the first shown and unarchived item is selected, or Nothing if there is
            ' none.
            CurrentLKModel = Items.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' Index counts positions in the filtered sequence, not in vmLK.
            CurrentLKModel = Items(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with this ID is refreshed. Nothing happens while no list is held.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' The next read of vmFilteredLK then starts a load for the new filter.
        vmLK = Nothing
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim vLookUpProxy As New Tortenix.DataProxy.TuitionApplicantProxy
        Dim vsret As Models.ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await vLookUpProxy.TuitionApplicantLookupAsync(Predicate, UseMaster)
        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim LoadedList As New Collections.ObjectModel.ObservableCollection(Of LKTuitionApplicantViewModel)
        ' On failure an empty list is still set, so reads stop returning Nothing and no reload
        ' starts until the filter changes.
        If vsret.Success = False Then
            vmLK = LoadedList
        Else
            For Each nm As LKTuitionApplicantModel In vsret.ModelList
                Dim newlk As New LKTuitionApplicantViewModel
                newlk.LKTuitionApplicantModel = nm
                newlk.ParentCollection = Me
                LoadedList.Add(newlk)
            Next
            vmLK = LoadedList
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when items arrived, since an empty list has nothing to select.
        If LoadedList.Count > 0 Then SetSelected(-1)
        Return vsret
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' No server call is made here; the result is a new reply context.
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function

End Class
