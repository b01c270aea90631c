' Holds the list of audition-genre lookup view models and serves the UI a filtered, size-limited
' view of it. vmFilteredLK loads lazily. While vmLK is null it returns Nothing and either leaves
' loading to LoadLargeTableLKRecords or starts a background server search, then raises a change
' notice once LoadLookupItemsAsync has rebuilt vmLK. FilterChanged clears vmLK so that the next
' read loads again. m_LoadingFilter is shared between the getter and the background task to keep
' repeated reads from starting duplicate searches.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class LKAuditionGenreViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Any exception inside the getter is swallowed and gives Nothing, the same result as when no
    ''' list is loaded yet.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAuditionGenreViewModel)
        Get
            Try

                If (Me.vmLK Is Nothing) Then
                    'Load list from server
                    If LoadLargeTableLKRecords() Then
                        'Do Nothing
                    Else
                        ' With no local list, the server is queried only once at least 3
                        ' characters are typed. Single quotes are doubled so the text stays inside
                        ' the SQL literal, e.g. O'B becomes Audition like 'O''B%'. Reads made while a
                        ' search for the same filter is running start no other.
                        If Me.LKFilter.Length >= 3 AndAlso Me.LKFilter <> m_LoadingFilter Then
                            ' The filter is copied to a local, so the query and the later marker
                            ' check use the text from when the search started even if LKFilter
                            ' changes meanwhile.
                            Dim Filter As String = Me.LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             Await LoadLookupItemsAsync("Audition like '" & Filter.Replace("'", "''") & "%'")
                                         Finally
                                             ' The marker is cleared only if no newer filter has
                                             ' replaced it, so a later search in flight keeps its
                                             ' marker.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' The notice makes the UI read the property again, and by
                                         ' then vmLK has been set by LoadLookupItemsAsync.
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing
                End If



                'Return list of Filtered ViewModels
                Dim vmContacts As IEnumerable(Of LKAuditionGenreViewModel) = GetFilteredLKList()

                ' A list from GetFilteredLKList takes priority. Otherwise the full list is capped
                ' at LookupTakeNo, with archived items removed first unless IncludeArchive is set.
                ' For example, with LookupTakeNo 50 and 200 loaded items, the first 50 are
                ' returned.
                If vmContacts IsNot Nothing Then
                    Return vmContacts
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return Me.vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return Me.vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKAuditionGenreViewModel)
    ''' <summary>
    ''' Holds the filter of the search in flight, and is Nothing when none is running.
    ''' </summary>
    Private m_LoadingFilter As String
    Public Property vmLK() As ObservableCollection(Of LKAuditionGenreViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionGenreViewModel))


            ' The handler is detached from the old collection before replacing it, so a discarded
            ' list no longer calls ListChanged.
            If (Me.m_vmLK IsNot Nothing) Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If (Me.m_vmLK IsNot Nothing) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


    ''' <summary>
    ''' Index -1 picks the first shown, non-archived item. Any other index picks that position in
    ''' the filtered view, and an out-of-range index gives Nothing through ElementAtOrDefault.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If Me.vmLK Is Nothing Then Exit Sub
        ' The search runs over the full vmLK, not the filtered view, and only the first item with
        ' a matching ID is refreshed.
        Dim vmItem = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If (vmItem IsNot Nothing) Then vmItem.LookupChanged("")
    End Sub


    Public Overrides Sub FilterChanged()
        ' Going through the property setter also detaches the old handler and raises the vmLK
        ' notice, and the next vmFilteredLK read starts a new load.
        vmLK = Nothing
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Proxy As New AuditionGenreProxy
        Dim replyServerLKList As ServerLKModelListReplyContext(Of LKAuditionGenreModel) = Await Proxy.AuditionGenreLookupAsync(Predicate, UseMaster)
        ' A failed reply still leaves an empty, non-null collection, so vmFilteredLK does not
        ' start another search for the same state.
        If Not replyServerLKList.Success Then
            vmLK = New ObservableCollection(Of LKAuditionGenreViewModel)()
        Else
            vmLK = New ObservableCollection(Of LKAuditionGenreViewModel)()
            For Each item In replyServerLKList.ModelList
                Dim LK As LKAuditionGenreViewModel = New LKAuditionGenreViewModel()
                LK.LKAuditionGenreModel = item
                ' Each item gets this collection as its parent.
                LK.ParentCollection = Me
                vmLK.Add(LK)
            Next

        End If
        RaisePropertyChanged("vmFilteredLK")

        ' An item is selected only when something was loaded.
        If vmLK.Count > 0 Then SetSelected(-1)

        ' The server reply is returned to the caller whether the load succeeded or failed.
        Return replyServerLKList
    End Function


    ''' <summary>
    ''' Makes no server call and completes at once with a new ServerReplyContext, so the list is
    ''' first loaded by a vmFilteredLK read.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

End Class
