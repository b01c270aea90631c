' Holds the list of learning-duration lookup view models and derives the filtered, archive-aware,
' size-capped subset offered for selection. LoadLookupItemsAsync fills vmLK from the proxy and
' links each item back to this collection. It then raises the change for vmFilteredLK and selects
' a default item, so the list must be loaded before selecting by index. Filtering keeps items
' whose description starts with LKFilter, ignoring case. It drops archived items unless
' EnsembleViewModel.IncludeArchive is set, and keeps at most EnsembleViewModel.LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKLearningDurationViewModelCollection
  Inherits LKBaseViewModelCollection

#Region " Constructors "

#End Region

#Region " Properties "

  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKLearningDurationViewModel)
    Get
      ' The queries below are deferred LINQ, so filtering runs when the result is enumerated; a
      ' list that is Nothing yields Nothing.
      If vmLK Is Nothing Then Return Nothing
      Try
        Dim filteredList As IEnumerable(Of LKLearningDurationViewModel) = GetFilteredLKList()
        If filteredList IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return filteredList.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return filteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Return vmLK.Where(Function(x) x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return vmLK.Where(Function(x) x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKLearningDurationViewModel)
  Public Property vmLK As ObservableCollection(Of LKLearningDurationViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKLearningDurationViewModel))
      ' The handler is detached from the old collection before the swap, so a replaced list no
      ' longer calls ListChanged.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

#End Region

#Region " Routines "

  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      ' An index of -1 picks the first filtered item that has ShowItem set and is not archived, or
      ' Nothing if there is none; any other index selects that position in the filtered sequence.
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK(Index)
    End If
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim radioLK = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
    If radioLK IsNot Nothing Then radioLK.LookupChanged("")
  End Sub

  Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
    If EnsembleViewModel.IncludeArchive Then
      ' Take is applied before OrderBy: with LookupTakeNo 2 and matches at positions 3, 1, 2 in
      ' list order, the first two are taken and come back as positions 1 and 3.
      Return vmLK.Where(Function(x) x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).OrderBy(Function(x) x.Position)
    End If
    Return vmLK.Where(Function(x) x.LearningDurationDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).OrderBy(Function(x) x.Position)
  End Function

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim ldProxy As New DataProxy.LearningDurationProxy
    Dim LKReply = Await ldProxy.LearningDurationLookupAsync(Predicate, UseMaster)
    If LKReply.Success = False Then
      ' A failed load still leaves an empty list that is not Nothing, and the failed reply is
      ' returned to the caller.
      vmLK = New ObservableCollection(Of LKLearningDurationViewModel)
    Else
      vmLK = New ObservableCollection(Of LKLearningDurationViewModel)
      For Each LK In LKReply.ModelList
        Dim vmLD As LKLearningDurationViewModel = New LKLearningDurationViewModel
        vmLD.LKLearningDurationModel = LK
        vmLD.ParentCollection = Me
        vmLK.Add(vmLD)
      Next
    End If
    RaisePropertyChanged("vmFilteredLK")
    If vmLK.Count > 0 Then
      SetSelected(-1)
    End If
    Return LKReply
  End Function
#End Region

End Class
