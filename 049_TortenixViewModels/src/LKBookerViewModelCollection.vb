' Holds the booker lookup list and hands it to the view in filtered form. Reading vmFilteredLK
' while no list is loaded either loads through LoadLargeTableLKRecords or, once the filter is long
' enough, starts a background load by contact-name prefix and returns Nothing.
' LoadLookupItemsAsync fills vmLK from BookerProxy and raises a change notice, so a bound view
' reads the property again. FilterChanged clears vmLK so that the next read loads again, and
' m_LoadingFilter lets only one prefix load run at a time.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Collections.ObjectModel

Public Class LKBookerViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Lookup Property"
    ''' <summary>
    ''' Returns Nothing while no list is loaded or if any exception is raised, so callers must
    ''' handle Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKBookerViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' A filter shorter than three characters starts no load. For example, "Jo"
                        ' loads nothing but "Joh" does. A second read during a load starts
                        ' nothing, because m_LoadingFilter is still set.
                        If LKFilter.Length >= 3 AndAlso m_LoadingFilter Is Nothing Then
                            Dim StartLoad As Func(Of Task) = Async Function()
                                                                 m_LoadingFilter = LKFilter
                                                                 ' The load yields first, so the read that started it returns before the list is
                                                                 ' filled, and the change notice below comes after that read.
                                                                 Await Task.Yield()
                                                                 Try
                                                                     ' Single quotes are doubled, so the filter O'B
                                                                     ' becomes ContactName like 'O''B%'.
                                                                     Await LoadLookupItemsAsync("ContactName like '" & m_LoadingFilter.Replace("'", "''") & "%'", False)
                                                                 Finally
                                                                     Dim _filter As String = m_LoadingFilter
                                                                     m_LoadingFilter = Nothing
                                                                     ' If the filter changed while the load ran, the list
                                                                     ' just loaded is dropped so that the next read loads
                                                                     ' for the newer filter.
                                                                     If _filter <> LKFilter Then vmLK = Nothing
                                                                 End Try
                                                                 RaisePropertyChanged("vmFilteredLK")
                                                             End Function
                            ' The task is not awaited, so this read returns Nothing at once.
                            Dim _load As Task = StartLoad()
                        End If
                    End If
                    Return Nothing
                Else
                    Dim ilistFilteredBooker As IEnumerable(Of LKBookerViewModel) = GetFilteredLKList()
                    If ilistFilteredBooker Is Nothing Then
                        ' When GetFilteredLKList gives Nothing, the first LookupTakeNo items are
                        ' shown instead, and archived items are left out unless IncludeArchive is
                        ' set.
                        If EnsembleViewModel.IncludeArchive Then
                            Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If

                    End If
                    Return ilistFilteredBooker
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Holds the filter of the running prefix load, and is Nothing when no load runs.
    ''' </summary>
    Private m_LoadingFilter As String

    Private m_vmLK As ObservableCollection(Of LKBookerViewModel)
    Public Property vmLK As ObservableCollection(Of LKBookerViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKBookerViewModel))
            ' The handler is taken off the old collection before the new one is stored, so a
            ' replaced list no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Public Sub SetSelected(ByVal Index As Integer)
        ' An index of -1 selects the first item that is shown and not archived.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
#End Region

#Region "Lookup Functions"
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when no list is loaded or when no item has this ID.
        If vmLK Is Nothing Then Return
        Dim vmBooker As LKBookerViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If vmBooker IsNot Nothing Then vmBooker.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Clearing the list makes the next read of vmFilteredLK load again.
    ''' </summary>
    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim _proxy As New BookerProxy
        Dim _reply As ServerLKModelListReplyContext(Of LKBookerModel) = Await _proxy.BookerLookupAsync(Predicate, UseMaster)
        ' A failed reply still leaves an empty, non-null list, so vmFilteredLK then takes its
        ' filtering branch and does not start a new load.
        If _reply.Success = False Then
            vmLK = New ObservableCollection(Of LKBookerViewModel)
        Else
            vmLK = New ObservableCollection(Of LKBookerViewModel)
            For Each mBooker As LKBookerModel In _reply.ModelList
                Dim vmBooker As New LKBookerViewModel
                vmBooker.LKBookerModel = mBooker
                vmBooker.ParentCollection = Me
                vmLK.Add(vmBooker)
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        ' A selection is made only when the list has at least one item.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return _reply

    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The initial load fetches nothing and only returns an empty reply. Items come later, when
        ' vmFilteredLK is read.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function
#End Region


End Class
