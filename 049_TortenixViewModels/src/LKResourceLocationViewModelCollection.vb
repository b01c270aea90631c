' Holds the resource location view models for a lookup and exposes a filtered, size-limited view
' of them. LoadLookupItemsAsync rebuilds vmLK from the proxy, wraps each model, links it back to
' this collection, signals vmFilteredLK and selects the first shown, non-archived item.
' vmFilteredLK uses GetFilteredLKList when it yields a list and otherwise matches descriptions by
' prefix against LKFilter. Archived items are dropped unless EnsembleViewModel.IncludeArchive is
' set, and at most LookupTakeNo items are returned.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKResourceLocationViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for vmLK; its setter moves the CollectionChanged handler whenever the list is
    ''' replaced.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKResourceLocationViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKResourceLocationViewModel)
        Get
            If (vmLK Is Nothing) Then Return Nothing
            ' Any exception while filtering, such as ToLower on a Nothing description or filter,
            ' yields Nothing instead of propagating.
            Try
                Dim Filtered As IEnumerable(Of LKResourceLocationViewModel) = GetFilteredLKList()
                If (Filtered IsNot Nothing) Then
                    If (EnsembleViewModel.IncludeArchive = True) Then
                        ' This branch returns a deferred query, so errors raised while it is later
                        ' enumerated are not caught by this Try. The prefix branches call ToList
                        ' and fail inside it.
                        Return Filtered.Take(EnsembleViewModel.LookupTakeNo)
                    End If
                    Return Filtered.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    If (EnsembleViewModel.IncludeArchive = True) Then
                        ' The match is a case-insensitive prefix via ToLower on both sides: a
                        ' filter of "ma" keeps "Main Store" but not "Warehouse Main".
                        Return vmLK.Where(Function(x) x.ResourceLocationDsc.ToLower().StartsWith(LKFilter.ToLower())).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                    Return vmLK.Where(Function(x) x.ResourceLocationDsc.ToLower().StartsWith(LKFilter.ToLower()) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKResourceLocationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKResourceLocationViewModel))
            ' The handler is detached from the old list before attaching to the new one, so a
            ' replaced list stops calling ListChanged.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 picks the first filtered item that is shown and not archived. Other
        ' values index into the filtered view, where ElementAtOrDefault gives Nothing when out of
        ' range.
        If (Index = -1) Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed; the ?. skips the call when none
        ' matches.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ResourceLocationProxy As New ResourceLocationProxy()
        Dim Reply As ServerLKModelListReplyContext(Of LKResourceLocationModel) = Await ResourceLocationProxy.ResourceLocationLookupAsync(Predicate, UseMaster)

        If (Reply.Success = False) Then
            ' A failed reply still replaces vmLK with an empty list, clearing stale items, and the
            ' failed reply is returned to the caller.
            vmLK = New ObservableCollection(Of LKResourceLocationViewModel)
        Else
            vmLK = New ObservableCollection(Of LKResourceLocationViewModel)
            For Each ResourceLocationModel As LKResourceLocationModel In Reply.ModelList
                Dim NewLK As New LKResourceLocationViewModel
                NewLK.LKResourceLocationModel = ResourceLocationModel
                NewLK.ParentCollection = Me
                vmLK.Add(NewLK)
            Next
        End If
        ' vmLK's setter notifies only vmLK, so the derived vmFilteredLK needs its own
        ' notification.
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when items were loaded, so an empty result leaves CurrentLKModel as
        ' it was.
        If (vmLK.Count > 0) Then
            SetSelected(-1)
        End If
        Return Reply
    End Function

End Class
