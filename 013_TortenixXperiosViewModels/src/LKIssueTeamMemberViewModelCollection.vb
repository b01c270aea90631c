' Holds the issue team member lookup list loaded from the proxy and exposes a filtered view of it
' for binding and selection. LoadLookupItemsAsync replaces VMLK, whose setter moves the
' CollectionChanged subscription to the new collection, then optionally selects the first visible
' item through SetSelectedAsync.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKIssueTeamMemberViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Methods"

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' The ID must be in VMLK, because FirstOrDefault returns Nothing for an unknown ID and the
    ' call on it then throws NullReferenceException.
    VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

    Dim replyLK As ServerLKModelListReplyContext(Of Models.LKIssueTeamMemberModel) = Await New DataProxy.IssueTeamMemberProxy().IssueTeamMemberLookupAsync(Predicate)
    ' A failed lookup still installs an empty collection instead of keeping the old items, and
    ' replyLK is returned either way so the caller sees the failure.
    If replyLK.Success = False Then
      VMLK = New ObservableCollection(Of LKIssueTeamMemberViewModel)
    Else
      VMLK = New ObservableCollection(Of LKIssueTeamMemberViewModel)
      For Each LK In replyLK.ModelList
        VMLK.Add(New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = LK, .ParentCollection = Me})
      Next
    End If

    If (AutoSelect = True) AndAlso (VMLK.Count > 0) Then
      Await SetSelectedAsync(-1)
    End If
    RaisePropertyChanged("VMFilteredLK")

    Return replyLK

  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' Index -1 picks the first filtered item that is shown and not archived, and passes Nothing
      ' when none qualifies.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) (x.ShowItem) And (Not x.Archive)).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function

#End Region

#Region "Sub-Classes"

#End Region

#Region "Properties"

  Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKIssueTeamMemberViewModel)
    Get
      ' A 36-character filter with a hyphen at position 8 has the shape of a GUID string and is
      ' compared exactly with each item's ID.ToString.
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
      Else
        Try
          If VMLK Is Nothing Then Return Nothing
          Dim ReturnList As IEnumerable(Of LKIssueTeamMemberViewModel) = GetFilteredLKList()
          If ReturnList IsNot Nothing Then
            Return ReturnList
          Else
            Return VMLK
          End If
        Catch ex As Exception
          Return Nothing
        End Try
      End If
    End Get
  End Property

  Public Property VMLK As ObservableCollection(Of LKIssueTeamMemberViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKIssueTeamMemberViewModel))
      ' Detaching before attaching keeps a replaced collection from still calling ListChanged.
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private m_vmLK As ObservableCollection(Of LKIssueTeamMemberViewModel)

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

#End Region

End Class
