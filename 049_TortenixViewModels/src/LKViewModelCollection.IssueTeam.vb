' Holds the issue-team lookup list and produces the filtered, size-limited view that a lookup
' control binds to. LoadLookupItemsAsync replaces vmLK with view models built from the server
' reply, each pointing back to this collection. It then raises a change for vmFilteredLK and picks
' a default selection through SetSelected. vmFilteredLK is computed on every read from vmLK, the
' base filter, LKFilter and the EnsembleViewModel archive and take settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKIssueTeamViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Properties "

    Private m_vmLK As ObservableCollection(Of LKIssueTeamViewModel)

    ''' <summary>
    ''' A base-supplied filtered list takes priority and is returned as a deferred query. Without
    ''' it, items whose IssueTeamDsc starts with LKFilter, compared in lower case, are copied with
    ''' ToList; for example "de" matches "Dev Team". Archived items are dropped unless
    ''' IncludeArchive is set, and at most LookupTakeNo items are returned. Any exception, such as a
    ''' failed cast, yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKIssueTeamViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim FilteredLK As IEnumerable(Of LKIssueTeamViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKIssueTeamViewModel))
                If FilteredLK IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return FilteredLK.Take(EnsembleViewModel.LookupTakeNo)
                    End If
                    Return FilteredLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Where(Function(x) x.IssueTeamDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                End If
                Return vmLK.Where(Function(x) x.IssueTeamDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Detaching from the old collection before attaching to the new one keeps a replaced list from
    ''' still calling ListChanged.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKIssueTeamViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueTeamViewModel))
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

#End Region

#Region " Methods "

    ''' <summary>
    ''' With -1 the first item that is shown and not archived is chosen; any other index takes that
    ''' position in the filtered view, or Nothing if out of range.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
    ''' <summary>
    ''' Only the first item with a matching ID is refreshed; an unknown ID does nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim item = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If item IsNot Nothing Then item.LookupChanged("")
    End Sub

#Region " Server Calls "

    ''' <summary>
    ''' Load IssueTeam Items
    ''' </summary>
    ''' <param name="Predicate"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim proxy As New IssueTeamProxy

        Dim serverreply = Await proxy.IssueTeamLookupAsync(Predicate, UseMaster)

        ' Both branches install a new collection, so a failed load leaves an empty list instead of
        ' the previous items.
        If serverreply.Success = False Then
            vmLK = New ObservableCollection(Of LKIssueTeamViewModel)
        Else
            ' Assign Models to viewmodels
            vmLK = New ObservableCollection(Of LKIssueTeamViewModel)
            For Each LK As LKIssueTeamModel In serverreply.ModelList

                Dim vmLkListItem As New LKIssueTeamViewModel
                vmLkListItem.LKIssueTeamModel = LK
                vmLkListItem.ParentCollection = Me

                vmLK.Add(vmLkListItem)
            Next
        End If
        ' vmFilteredLK is derived rather than stored, so its change must be raised by hand after
        ' vmLK is replaced.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        Return serverreply

    End Function

#End Region

#End Region

End Class
