' Holds the contact tag lookup list and the filtered, capped view of it that the UI binds to.
' LoadLookupItemsAsync rebuilds vmLK from ContactTagProxy, raises a change for vmFilteredLK, then
' picks a default CurrentLKModel through SetSelected. vmFilteredLK is recomputed on every read,
' from GetFilteredLKList or from LKFilter. RefreshModifiedItem refreshes one edited entry without
' a reload.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKContactTagViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKContactTagViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            ' Where and Take are deferred, so this Try only covers building the query; the
            ' predicates run later, when the caller enumerates the result.
            Try
                ' A list from GetFilteredLKList takes precedence and LKFilter is used only when it
                ' is Nothing; either way archived entries are dropped unless IncludeArchive is
                ' set, and at most LookupTakeNo items come back.
                Dim vmLKFiltered As IEnumerable(Of LKContactTagViewModel) = GetFilteredLKList()
                If Not vmLKFiltered Is Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLKFiltered.Take(EnsembleViewModel.LookupTakeNo)
                    End If
                    Return vmLKFiltered.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' The prefix match is case-insensitive through ToLower on both sides, e.g.
                        ' LKFilter "ab" keeps "Abbey" but not "Cabin".
                        Return vmLK.Where(Function(x) x.ContactTagDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                    Return vmLK.Where(Function(x) x.ContactTagDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    Private m_vmLK As ObservableCollection(Of LKContactTagViewModel)
    Public Property vmLK() As ObservableCollection(Of LKContactTagViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKContactTagViewModel))
            ' The handler moves from the old collection to the new one, so a replaced list no
            ' longer calls ListChanged.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first shown, non-archived entry; any other index is a position
            ' within the filtered, capped sequence, not within vmLK.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then
            Return
        End If
        Dim vmLKItem As LKContactTagViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If Not vmLKItem Is Nothing Then
            vmLKItem.LookupChanged("")
        End If
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As ContactTagProxy = New ContactTagProxy
        Dim LkStatusList As ServerLKModelListReplyContext(Of LKContactTagModel) = Await proxy.ContactTagLookupAsync(Predicate, UseMaster)

        'Setup the collection of the lookup list
        If LkStatusList.Success = False Then
            ' A failed lookup still yields an empty collection, so vmFilteredLK returns an empty
            ' sequence rather than Nothing.
            vmLK = New ObservableCollection(Of LKContactTagViewModel)
        Else
            vmLK = New ObservableCollection(Of LKContactTagViewModel)
            For Each clrModel As LKContactTagModel In LkStatusList.ModelList
                Dim vmLKItem = New LKContactTagViewModel
                vmLKItem.LKContactTagModel = clrModel
                vmLKItem.ParentCollection = Me
                vmLK.Add(vmLKItem)
            Next
        End If

        ' vmFilteredLK has no setter, so this notification makes bindings re-read it; selection
        ' runs only when there is an item to pick.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return LkStatusList
    End Function

End Class
