' Holds the loaded issue-area lookup items and serves a filtered, size-capped view of them for
' selection. LoadLookupItemsAsync fetches records through IssueAreaProxy and wraps each in an
' LKIssueAreaViewModel linked back to this collection. It then announces the filtered view and
' picks a default current item. vmFilteredLK returns Nothing until vmLK has been set, so loading
' must come first. SetSelected reads the filtered view to set CurrentLKModel.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKIssueAreaViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
    End Sub

    Public ReadOnly Property vmFilteredLK As System.Collections.Generic.IEnumerable(Of LKIssueAreaViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            Else
                Try
                    ' If GetFilteredLKList yields something that is not a sequence of these view
                    ' models, the cast throws and the Catch returns Nothing.
                    Dim datalist As System.Collections.Generic.IEnumerable(Of LKIssueAreaViewModel) = CType(GetFilteredLKList(), System.Collections.Generic.IEnumerable(Of LKIssueAreaViewModel))
                    If Not datalist Is Nothing Then
                        ' IncludeArchive decides whether archived items stay in the view. Either
                        ' way, the result is capped at LookupTakeNo items.
                        If EnsembleViewModel.IncludeArchive Then
                            Return datalist.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return datalist.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    Else
                        If EnsembleViewModel.IncludeArchive Then
                            ' Without a filtered list, items match by case-insensitive prefix. For
                            ' example, LKFilter "ho" matches a description "Housing" but not
                            ' "Shore".
                            Return vmLK.Where(Function(x) x.IssueAreaDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) x.IssueAreaDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                        End If

                    End If
                Catch ex As Exception
                    Return Nothing
                End Try

            End If

        End Get
    End Property

    Dim m_vmLK As ObservableCollection(Of LKIssueAreaViewModel)
    Public Property vmLK As ObservableCollection(Of LKIssueAreaViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueAreaViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced
            ' collection no longer raises ListChanged here.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first item that has ShowItem set and is not archived. If there is
            ' none, the result is Nothing.
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' An index past the end of the filtered view gives Nothing rather than an exception.
            CurrentLKModel = Me.vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim aLK = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        ' An ID that is not in vmLK does nothing.
        If aLK IsNot Nothing Then aLK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

        Dim Proxy As New IssueAreaProxy
        Dim a = Await Proxy.IssueAreaLookupAsync(Predicate, UseMaster)
        If Not a.Success Then
            ' A failed load still sets an empty collection, not Nothing, so vmFilteredLK and the
            ' Count check below keep working.
            vmLK = New ObservableCollection(Of LKIssueAreaViewModel)
        Else
            vmLK = New ObservableCollection(Of LKIssueAreaViewModel)
            For Each itm As LKIssueAreaModel In a.ModelList
                Dim newitm = New LKIssueAreaViewModel
                newitm.LKIssueAreaModel = itm
                newitm.ParentCollection = Me
                vmLK.Add(newitm)
            Next
        End If
        ' vmFilteredLK is computed from vmLK, so it has to be announced separately after the
        ' reload.
        RaisePropertyChanged("vmFilteredLK")
        ' A default selection is made only when items were loaded.
        If vmLK.Count > 0 Then SetSelected(-1)

        ' The proxy reply is returned whether the load succeeded or failed.
        Return a
    End Function

End Class
