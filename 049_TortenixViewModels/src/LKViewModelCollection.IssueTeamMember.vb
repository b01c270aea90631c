' Holds the issue-team-member lookup list with the same load, selection and refresh flow as the
' issue-team collection. Its filtered view applies no prefix match, archive exclusion or take
' limit of its own. LoadLookupItemsAsync rebuilds vmLK from the server reply, sets each item's
' ParentCollection, raises vmFilteredLK and selects a default item when any were loaded.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKIssueTeamMemberViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Properties "

    Private m_vmLK As ObservableCollection(Of LKIssueTeamMemberViewModel)

    ''' <summary>
    ''' A base-supplied filtered list is returned as-is; otherwise the whole vmLK is returned
    ''' unchanged. A failed cast or other exception yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKIssueTeamMemberViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim FilteredLK As IEnumerable(Of LKIssueTeamMemberViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKIssueTeamMemberViewModel))
                If FilteredLK IsNot Nothing Then
                    Return FilteredLK
                End If
                Return vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Handlers move with the collection so only the current list reports changes to ListChanged.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKIssueTeamMemberViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueTeamMemberViewModel))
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
    ''' Archive exclusion happens only here: with -1 the first shown, non-archived item is selected
    ''' even though vmFilteredLK can include archived ones.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vmItem As LKIssueTeamMemberViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If vmItem IsNot Nothing Then vmItem.LookupChanged("")
    End Sub

#Region " Server Calls "

    ''' <summary>
    ''' Load IssueTeamMember Items
    ''' </summary>
    ''' <param name="Predicate"></param>
    ''' <param name="UseMaster"></param>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' Load Teams
        Dim proxy As New IssueTeamMemberProxy

        Dim serverreply = Await proxy.IssueTeamMemberLookupAsync(Predicate, UseMaster)

        ' Failure still replaces vmLK with an empty collection, which clears any previously loaded
        ' members.
        If serverreply.Success = False Then
            vmLK = New ObservableCollection(Of LKIssueTeamMemberViewModel)
        Else
            ' Assign Models to viewmodels
            vmLK = New ObservableCollection(Of LKIssueTeamMemberViewModel)
            For Each LK As LKIssueTeamMemberModel In serverreply.ModelList

                Dim vmLkListItem As New LKIssueTeamMemberViewModel
                vmLkListItem.LKIssueTeamMemberModel = LK
                vmLkListItem.ParentCollection = Me

                vmLK.Add(vmLkListItem)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' The default selection runs only when items exist, so an empty load leaves CurrentLKModel
        ' as it was. The raw server reply is returned to the caller in both cases.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return serverreply

    End Function

#End Region

#End Region

End Class
