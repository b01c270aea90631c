' Keeps a lookup list of audition item time slot view models that loads only when first read, and
' exposes a filtered, capped view of it for binding. Reading vmFilteredLK while the list is empty
' starts one background server lookup once the filter has three or more characters, and raises a
' change notification when it finishes so the view reads again. FilterChanged clears the list so
' the next read reloads it.
Imports System.Collections.ObjectModel

Public Class LKAuditionItemTimeSlotViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"
#Region "LK"
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKAuditionItemTimeSlotViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    'Large Tables retun advise
                    If LoadLargeTableLKRecords() Then
                        'do nothing
                    Else
                        'Attempt lookup
                        'Reads made while a search for the same filter is running start no other
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim Filter As String = LKFilter
                            ' Set before the task starts, so repeated reads with the same filter
                            ' text start no second load.
                            m_LoadingFilter = Filter
                            Dim t = Task.Run(Async Function()
                                                 Try
                                                     ' Doubling quotes keeps the filter inside the
                                                     ' literal: O'Neil becomes AuditionItem like
                                                     ' 'O''Neil%', a prefix match.
                                                     Await LoadLookupItemsAsync("AuditionItem like '" & Filter.Replace("'", "''") & "%'")
                                                 Finally
                                                     ' Cleared only if no newer filter replaced it, so an
                                                     ' older search finishing never wipes a newer
                                                     ' search's marker.
                                                     If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                                 End Try
                                                 ' Reached only when the load did not throw.
                                                 RaisePropertyChanged("vmFilteredLK")
                                             End Function).ConfigureAwait(False)
                        End If

                        ' Callers get Nothing while a load runs, and also when the filter is
                        ' shorter than three characters.
                        Return Nothing
                    End If
                Else

                    ' A non-Nothing result from GetFilteredLKList wins; otherwise the list is cut
                    ' to LookupTakeNo rows, leaving out archived rows unless IncludeArchive is
                    ' set.
                    Dim f As IEnumerable(Of LKAuditionItemTimeSlotViewModel) = GetFilteredLKList()
                    If f IsNot Nothing Then
                        Return f
                    Else
                        If EnsembleViewModel.IncludeArchive Then
                            Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure looks the same to the binding as a list that is not loaded yet.
                Return Nothing
            End Try
        End Get
    End Property
    Public Property vmLK() As ObservableCollection(Of LKAuditionItemTimeSlotViewModel)
        Get
            Return _vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionItemTimeSlotViewModel))
            ' Detaching first stops the replaced collection from still calling ListChanged.
            If _vmLK IsNot Nothing Then RemoveHandler _vmLK.CollectionChanged, AddressOf ListChanged

            _vmLK = value

            If _vmLK IsNot Nothing Then AddHandler _vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private _vmLK As ObservableCollection(Of LKAuditionItemTimeSlotViewModel)
    Private m_LoadingFilter As String
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Public Sub SetSelected(ByVal Index As Integer)
        ' -1 picks the first shown, unarchived item; other indexes count positions in the filtered
        ' sequence, and an index out of range gives Nothing.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Return
        Dim vmLKItem As LKAuditionItemTimeSlotViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault

        ' An ID that is not in the list changes nothing.
        If vmLKItem IsNot Nothing Then vmLKItem.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()

        ' With vmLK empty, the next vmFilteredLK read starts a new lookup for the current filter.
        vmLK = Nothing
    End Sub
#End Region

#End Region

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Methods"
#Region "Lookup"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim proxy = New DataProxy.AuditionItemTimeSlotProxy
        Dim reply = Await proxy.AuditionItemTimeSlotLookupAsync(Predicate, UseMaster)

        If reply.Success = False Then
            ' A failed reply still leaves an empty, non-Nothing list, so no new lookup starts
            ' until the filter changes.
            vmLK = New ObservableCollection(Of LKAuditionItemTimeSlotViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAuditionItemTimeSlotViewModel)
            For Each v As Models.LKAuditionItemTimeSlotModel In reply.ModelList
                Dim vm = New LKAuditionItemTimeSlotViewModel
                vm.LKAuditionItemTimeSlotModel = v
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")

        ' An empty result leaves CurrentLKModel unchanged.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return reply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Completes at once with a new default reply and no server call.
        Dim reply As Tortenix.Xperios.Core.ServerReplyContext = Await Task.FromResult(Of Tortenix.Xperios.Core.ServerReplyContext)(New Tortenix.Xperios.Core.ServerReplyContext)

        Return reply
    End Function
#End Region
#End Region
End Class
