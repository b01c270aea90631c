' Holds the lookup list of known-issue view models and exposes a capped, filtered view of it for
' display. LoadLookupItemsAsync rebuilds vmLK from the proxy, wraps each model with a
' back-reference to this collection, signals that vmFilteredLK changed and selects a default item.
' vmFilteredLK prefers the base class's GetFilteredLKList and otherwise filters vmLK by an
' IssueDsc prefix. Archived items are excluded unless the ensemble includes the archive, and
' results are capped at LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Core

Public Class LKIssueKnownViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKIssueKnownViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A non-Nothing result from GetFilteredLKList is only archive-filtered and capped
                ' here; the LKFilter prefix test below applies only when it returns Nothing.
                Dim vm_f As IEnumerable(Of LKIssueKnownViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKIssueKnownViewModel))
                If vm_f IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return vm_f.Take(EnsembleViewModel.LookupTakeNo)
                    End If
                    Return (From ii In vm_f.Where(Function(x) x.Archive = False) Take EnsembleViewModel.LookupTakeNo)
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowercased, so the prefix match ignores case: a filter of
                        ' "Net" matches "network down". Any exception raised during filtering is
                        ' caught, and the property then returns Nothing.
                        Return (From ii In vmLK.Where(Function(x) x.IssueDsc.ToLower.StartsWith(LKFilter.ToLower)) Take EnsembleViewModel.LookupTakeNo)
                    End If
                    Return (From ii In vmLK.Where(Function(x) x.IssueDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False) Take EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKIssueKnownViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKIssueKnownViewModel))
            ' The handler is detached from the outgoing collection before the swap, so a replaced
            ' list no longer raises ListChanged here; the incoming one is then subscribed.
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
    Private m_vmLK As ObservableCollection(Of LKIssueKnownViewModel)
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Public Sub SetSelected(Index As Integer)
        ' An index of -1 selects the first item that is shown and not archived. Any other index
        ' reads the filtered view, where ElementAtOrDefault gives Nothing when the index is out of
        ' range.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim mr_prx As DataProxy.IssueKnownProxy = New DataProxy.IssueKnownProxy
        Dim mr = Await mr_prx.IssueKnownLookupAsync(Predicate, UseMaster)
        ' Both branches assign a new collection, so vmLK is never Nothing after a load. A failed
        ' lookup leaves an empty list, which skips the default selection, and the reply is
        ' returned unchanged.
        If Not mr.Success Then
            vmLK = New ObservableCollection(Of LKIssueKnownViewModel)
        Else
            vmLK = New ObservableCollection(Of LKIssueKnownViewModel)
            For Each ctm In mr.ModelList
                Dim itm As LKIssueKnownViewModel = New LKIssueKnownViewModel
                itm.LKIssueKnownModel = ctm
                ' The back-reference gives each item access to its owning collection.
                itm.ParentCollection = Me
                vmLK.Add(itm)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return mr
    End Function
End Class
