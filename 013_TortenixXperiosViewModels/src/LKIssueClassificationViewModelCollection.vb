' Keeps the list of issue-classification view models for a lookup and exposes a filtered,
' size-limited view of it. LoadLookupItemsAsync fetches models through the proxy, rebuilds VMLK
' with each item linked back to this collection, optionally auto-selects an item, then notifies
' VMFilteredLK. VMFilteredLK reads LKFilter, the base filtered list, the archive switch and the
' take limit on every read. SetSelectedAsync picks its target from that same filtered view, so
' selection depends on the current filter state.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKIssueClassificationViewModelCollection
    Inherits LKBaseViewModelCollection


    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKIssueClassificationViewModel)
        Get
            Try
                ' Filter text that looks like a GUID (36 characters, with "-" at index 8) selects
                ' items whose description starts with it, case-insensitively, with no archive
                ' filter and no take limit.
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                    Return (From x In Me.VMLK
                                   Where x.IssueClassificationDsc.ToLower.StartsWith(Me.LKFilter.ToLower))
                Else
                    If Me.VMLK Is Nothing Then Return Nothing
                    ' If the base filtered list is Nothing, the whole VMLK is used instead.
                    Dim SelectableEnumerable As IEnumerable(Of LKIssueClassificationViewModel) = GetFilteredLKList()
                    If SelectableEnumerable IsNot Nothing Then
                        ' IncludeArchive keeps archived items; otherwise they are dropped, and
                        ' both paths return at most LookupTakeNo items.
                        If XperiosViewModel.IncludeArchive Then
                            Return SelectableEnumerable.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return SelectableEnumerable.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return (From x In Me.VMLK
                               ).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From x In Me.VMLK
                                   Where x.Archive = False
                               ).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception, such as a Nothing LKFilter or a Nothing description, yields
                ' Nothing, so bindings and callers must accept a Nothing sequence.
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKIssueClassificationViewModel)

    Public Property VMLK As ObservableCollection(Of LKIssueClassificationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueClassificationViewModel))
            ' The handler is detached from the old list before the swap, so a replaced list no
            ' longer calls into this instance and the handler is never attached twice.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Exit Sub
        ' Only the first item with a matching ID is refreshed; an unknown ID does nothing.
        Dim SelVM As LKIssueClassificationViewModel = (From x In VMLK Where x.ID = ID).FirstOrDefault
        If SelVM IsNot Nothing Then SelVM.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim r As ServerLKModelListReplyContext(Of LKIssueClassificationModel) = Await (New IssueClassificationProxy).IssueClassificationLookupAsync(Predicate)
        If r.Success = False Then
            ' On failure, the list is emptied rather than left stale, and the failed reply is
            ' still returned to the caller.
            VMLK = New ObservableCollection(Of LKIssueClassificationViewModel)
        Else

            VMLK = New ObservableCollection(Of LKIssueClassificationViewModel)
            For Each mLKClassification As LKIssueClassificationModel In r.ModelList
                VMLK.Add(New LKIssueClassificationViewModel With {.LKIssueClassificationModel = mLKClassification, .ParentCollection = Me})
            Next

        End If
        ' Auto-selection only runs when there are items; -1 asks SetSelectedAsync to match the
        ' filter text.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' Bindings re-read the filtered view after the list and selection have been updated.
        RaisePropertyChanged("VMFilteredLK")
        Return r
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' This selects the first filtered item whose description equals the filter, ignoring
            ' case, and passes Nothing when none matches.
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK
                                 Where x.IssueClassificationDsc.ToLower = LKFilter.ToLower).FirstOrDefault())
        Else
            ' VB maps indexing of a sequence to ElementAtOrDefault, so an index past the filtered
            ' end selects Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function


End Class
