' Holds a filter-driven list of event-delegate-extra lookup items and exposes a capped, filtered
' view of it for binding. Reading vmFilteredLK with no list loaded starts a background server load
' for the current filter text and returns Nothing. The load builds one view model per returned
' model, raises a change on vmFilteredLK so bindings read again, and selects a first item.
' Changing the filter clears the list, which makes the next read load again.
Imports System.Collections.ObjectModel

Public Class LKEventDelegateExtraViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKEventDelegateExtraViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKEventDelegateExtraViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not Me.LoadLargeTableLKRecords Then
                        ' Loads start only once the filter has at least three characters; shorter
                        ' filters leave the list unloaded.
                        If LKFilter.Length >= 3 Then
                            Dim Filter As String = Me.LKFilter
                            Task.Run(Async Function()
                                         ' Quotes are doubled and % makes a prefix match, so a
                                         ' filter of O'Ne becomes EventExtra like 'O''Ne%'.
                                         Await Me.LoadLookupItemsAsync("EventExtra like '" & Filter.Replace("'", "''") & "%'")
                                         ' Items loaded for a filter that has since changed are
                                         ' dropped, so the next read loads for the current filter.
                                         If Filter <> Me.LKFilter Then Me.vmLK = Nothing
                                         ' Bindings then read vmFilteredLK again, served from the
                                         ' loaded list or starting a fresh load if the list was
                                         ' dropped.
                                         Me.RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                Else
                    'Check if list is filtered
                    Dim FilteredList As IEnumerable(Of LKEventDelegateExtraViewModel) = Me.GetFilteredLKList
                    If Not FilteredList Is Nothing Then
                        Return FilteredList
                    Else
                        If EnsembleViewModel.IncludeArchive Then
                            ' Results are capped at LookupTakeNo; with a cap of 50 and 200 items
                            ' of which 30 are archived, the other branch returns the first 50 of
                            ' the 170 unarchived items.
                            Return Me.vmLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return Me.vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKEventDelegateExtraViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKEventDelegateExtraViewModel))
            ' Moving the handler from the old collection to the new one keeps a discarded
            ' collection from raising into this object and avoids attaching it twice.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property



    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        'The index is for vmFilteredLK and not vmLK
        If Index = -1 Then
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when no list is loaded or no item has this ID; otherwise only the first
        ' match is refreshed.
        Me.vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged() 'Respond to changes in LKFilter
        Me.vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        'Call the server reply to get a listing of all the items
        Dim Proxy As New Tortenix.DataProxy.EventDelegateExtraProxy
        Dim Reply = Await Proxy.EventDelegateExtraLookupAsync(Predicate, UseMaster)
        If Not Reply.Success Then
            ' A failed load still sets an empty collection, so vmFilteredLK stops starting loads
            ' until the filter changes.
            vmLK = New ObservableCollection(Of LKEventDelegateExtraViewModel)
        Else
            vmLK = New ObservableCollection(Of LKEventDelegateExtraViewModel)
            For Each model In Reply.ModelList
                Dim vm As New LKEventDelegateExtraViewModel
                vm.LKEventDelegateExtraModel = model
                vm.ParentCollection = Me
                Me.vmLK.Add(vm)
            Next
        End If
        Me.RaisePropertyChanged("vmFilteredLK")
        ' Index -1 selects the first shown, unarchived item of the filtered view.
        If Me.vmLK.Count > 0 Then Me.SetSelected(-1)
        Return Reply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Completes at once with an empty reply and no server call; items arrive only through
        ' filter-driven loads.
        Return Await System.Threading.Tasks.Task.FromResult(Of Tortenix.Xperios.Core.ServerReplyContext)(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function


End Class
