' Holds the dashboard-item lookup list for a view, loads it through a DashboardItemProxy and
' exposes a filtered, capped sequence for binding. While no list is loaded, reading vmFilteredLK
' can start a background load keyed by the typed filter. When that load completes, vmLK is
' replaced, vmFilteredLK change notification fires and the first shown, non-archived item becomes
' current. FilterChanged clears the list so the next read loads again.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading.Tasks
Imports System.Collections.Specialized

Public Class LKDashboardItemViewModelCollection
    Inherits LKBaseViewModelCollection
    
    Private m_vmLK As ObservableCollection(Of LKDashboardItemViewModel)
    ''' <summary>
    ''' Filter whose background load is in flight, so repeated reads with the same filter start no
    ''' second load.
    ''' </summary>
    Private m_LoadingFilter As String
    
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKDashboardItemViewModel)
        Get
            Try
                If IsNothing(vmLK) Then
                    ' When LoadLargeTableLKRecords returns True, no load is started here and
                    ' Nothing is returned.
                    If LoadLargeTableLKRecords() Then
                        Return Nothing
                    Else
                        Dim filter As String = LKFilter
                        ' Loading waits for at least three characters: "ab" returns Nothing
                        ' without loading, while "abc" starts a prefix search.
                        If (filter.Length >= 3) AndAlso filter <> m_LoadingFilter Then
                            m_LoadingFilter = filter
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes are doubled so the filter stays
                                             ' inside the quoted literal; the trailing % makes it
                                             ' a starts-with match.
                                             Await LoadLookupItemsAsync("DashBoardItemDsc like '" & filter.Replace("'", "''") & "%'", False)
                                         Finally
                                             ' Cleared only if no newer filter has replaced it, so
                                             ' a later load's marker survives.
                                             If m_LoadingFilter = filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' Prompts bindings to read the property again, now with
                                         ' vmLK filled.
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                        Return Nothing
                    End If
                End If
                Dim gcl As IEnumerable(Of LKDashboardItemViewModel)
                ' A list from GetFilteredLKList wins; otherwise the first LookupTakeNo items are
                ' returned, excluding archived ones unless IncludeArchive is set.
                gcl = CType(GetFilteredLKList(), IEnumerable(Of LKDashboardItemViewModel))
                If Not gcl Is Nothing Then
                    Return gcl
                ElseIf EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception yields Nothing, so bindings see no items instead of an error.
                Return Nothing
            End Try                
        End Get
    End Property
    
    Public Property vmLK As ObservableCollection(Of LKDashboardItemViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDashboardItemViewModel))
            ' The same delegate detaches from the old collection before attaching to the new one.
            Dim weakEventPattern As NotifyCollectionChangedEventHandler = AddressOf Me.ListChanged
            
            If Not Me.m_vmLK Is Nothing Then RemoveHandler Me.m_vmLK.CollectionChanged, weakEventPattern
            
            Me.m_vmLK = value
            If Not Me.m_vmLK Is Nothing Then AddHandler Me.m_vmLK.CollectionChanged, weakEventPattern
            
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
        
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        ' -1 picks the first shown, non-archived item; other values pick by position in the
        ' filtered sequence.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        If vmLK Is Nothing Then Return
        Dim vm = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If Not vm Is Nothing Then vm.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' With the list cleared, the next vmFilteredLK read starts a fresh load.
        vmLK = Nothing
    End Sub
    
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim lk As New DashboardItemProxy
        Dim lr As ServerLKModelListReplyContext(Of LKDashboardItemModel) = Await lk.DashboardItemLookupAsync(Predicate, UseMaster)
        
        ' A failed reply still leaves an empty collection, so vmLK is not Nothing and reads do not
        ' trigger another load.
        If Not lr.Success Then
            vmLK = New ObservableCollection(Of LKDashboardItemViewModel)
        Else
            vmLK = New ObservableCollection(Of LKDashboardItemViewModel)
            For Each itm As LKDashboardItemModel In lr.ModelList
                Dim vmdl As New LKDashboardItemViewModel
                vmdl.LKDashboardItemModel = itm
                vmdl.ParentCollection = Me
                vmLK.Add(vmdl)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return lr
    End Function
    
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns a completed, empty reply; nothing is loaded up front.
        Return Await Task.FromResult(New ServerReplyContext)            
    End Function
End Class
