' Loads all issue classification lookup entries through the data proxy into an observable list,
' wraps each model in an LKIssueClassificationViewModel, and offers a filtered, size-limited view
' of that list for selection. The filtered view uses GetFilteredLKList when it gives a result,
' otherwise a case-insensitive prefix match of LKFilter on the description.
' EnsembleViewModel.IncludeArchive decides whether archived entries stay in, and LookupTakeNo caps
' the count. LoadLookupItemsAsync must run before SetSelected or RefreshModifiedItem, which both
' read the list.
Imports Tortenix.Core.ViewModels

Public Class LKIssueClassificationViewModelCollection
    Inherits LKBaseViewModelCollection


    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKIssueClassificationViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKIssueClassificationViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                ' A non-null result from GetFilteredLKList takes priority over the built-in
                ' description prefix filter below.
                Dim tmp As IEnumerable(Of LKIssueClassificationViewModel) = GetFilteredLKList()
                If tmp IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return tmp.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return tmp.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.IssueClassificationDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.IssueClassificationDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception while building the query makes the view Nothing rather than
                ' propagating to the binding.
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKIssueClassificationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKIssueClassificationViewModel))
            ' The handler is detached from the outgoing collection before the swap, so a replaced
            ' list stops raising events into this object.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 means no explicit choice: the first shown, non-archived entry of the
            ' filtered view is taken.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' ElementAtOrDefault gives Nothing for an index outside the filtered view, clearing
            ' the current selection.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        Dim item As LKIssueClassificationViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        ' Only the entry whose ID matches is refreshed; an unknown ID does nothing.
        If item IsNot Nothing Then item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim proxy As New Tortenix.DataProxy.IssueClassificationProxy
        Dim reply = Await proxy.IssueClassificationLookupAsync(Predicate, UseMaster)
        If reply.Success Then
            ' A fresh collection is built on every load, so the setter rewires the change handler
            ' and earlier entries are dropped.
            vmLK = New ObjectModel.ObservableCollection(Of LKIssueClassificationViewModel)
            For Each mLK As Tortenix.Models.LKIssueClassificationModel In reply.ModelList
                Dim vvmLK As New LKIssueClassificationViewModel
                vvmLK.LKIssueClassificationModel = mLK
                ' Each entry gets this collection as its parent.
                vvmLK.ParentCollection = Me
                vmLK.Add(vvmLK)

            Next
        Else
            ' On failure the list is set to an empty collection, so vmLK is not Nothing after any
            ' load.
            vmLK = New ObjectModel.ObservableCollection(Of LKIssueClassificationViewModel)
        End If
        ' The filtered view is computed on read, so consumers are told to re-read it after the
        ' list changes.
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is made only when something was loaded; the proxy reply is returned
        ' either way.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return reply


    End Function

End Class
