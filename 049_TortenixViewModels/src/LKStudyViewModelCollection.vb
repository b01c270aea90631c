' Loads study lookup items from a study proxy into an observable collection of view models,
' filters them by the typed lookup text and the archive setting, and picks a current item.
' LoadLookupItemsAsync replaces vmLK, announces a change to the computed vmFilteredLK, and then
' selects a default item. The two transfer loaders run that load with an archive predicate, fetch
' the studies to leave out, and then strip them through RemoveStudies before announcing
' vmFilteredLK again.
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Collections.ObjectModel

#Region " Study "

Public Class LKStudyViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " View properties "


    Private m_vmLK As ObservableCollection(Of LKStudyViewModel)
    ''' <summary>
    ''' Computed again on each read, with no cache. The result is capped at LookupTakeNo and leaves
    ''' out archived items unless IncludeArchive is set. Returns Nothing if vmLK is unset or if
    ''' anything inside throws.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKStudyViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim FilteredModelList As IEnumerable(Of LKStudyViewModel) = GetFilteredLKList()
                If FilteredModelList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return FilteredModelList.Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        ' The archive filter runs before Take, so hidden archived items do not use
                        ' up places in the cap.
                        Return FilteredModelList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If

                Else

                    ' This fallback matches only on the description prefix, not on the code.
                    If EnsembleViewModel.IncludeArchive Then Return vmLK.Where(Function(x) x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Return vmLK.Where(Function(x) x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property


    Public Property vmLK As ObservableCollection(Of LKStudyViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKStudyViewModel))
            ' The handler comes off the old collection before the swap, so a collection that has
            ' been replaced no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property


    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
#End Region


    ''' <summary>
    ''' Selects an item within the collection based on its indexed position
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' With -1, the first shown, unarchived item in the filtered list is chosen, or Nothing
            ' if there is none.
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' The index counts positions in the filtered list, not in vmLK.
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If

    End Sub



#Region " Lookup handling "



    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches all loaded items, not just the filtered ones. An unknown ID does nothing.
        Dim oLK = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If oLK IsNot Nothing Then oLK.LookupChanged("")

    End Sub


    Public Sub New()
        Me.HelpPopupEnabled = True
    End Sub

    ''' <summary>
    ''' Joins prefix matches on the description or code with matches on any part of the description,
    ''' but only once the filter has four or more characters. For example, "bio" only matches
    ''' prefixes, while "logy" also matches "Biology". Union keeps each item once. Each half is
    ''' capped separately, so up to twice LookupTakeNo items can come back before vmFilteredLK caps
    ''' them again.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of Tortenix.Core.ViewModels.LKBaseViewModel)
        Return Me.vmLK.Where(Function(x) x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower) _
        Or x.StudyCode.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo) _
       .Union(Me.vmLK.Where(Function(x) x.StudyDsc.ToLower.Contains(LKFilter.ToLower) _
        And LKFilter.Length >= 4).Take(EnsembleViewModel.LookupTakeNo))


    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the name or the code to filter this list, or enter four of more characters of any part of the name"
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oProxy As New StudyProxy
        Dim oReply = Await oProxy.StudyLookupAsync(Predicate, UseMaster)
        ' A failed reply still replaces the list with an empty one, and the reply is returned so
        ' the caller can check Success.
        If oReply.Success = False Then
            Me.vmLK = New ObservableCollection(Of LKStudyViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKStudyViewModel)
            For Each oLK In oReply.ModelList
                Me.vmLK.Add(New LKStudyViewModel With {.LKStudyModel = oLK, .ParentCollection = Me})
            Next
        End If

        ' vmFilteredLK has no backing field, so bindings learn that it changed only through this
        ' notification.
        Me.RaisePropertyChanged("vmFilteredLK")
        ' A default item is selected only when something loaded.
        If Me.vmLK.Count > 0 Then Me.SetSelected(-1)

        Return oReply
    End Function

    ''' <summary>
    ''' The open studies a pupil can be moved to: the unarchived studies other than the one left
    ''' and those the pupil is already a member of.
    ''' </summary>
    Public Async Function LoadAvailableTransferToStudies(FromStudy As Guid, PupilID As Guid) As Task(Of ServerReplyContext)
        ' The server predicate restricts the load to unarchived studies, so only open studies can
        ' be chosen.
        Dim Reply = Await LoadLookupItemsAsync("Archive=0", False)
        If Not Reply.Success Then Return Reply
        Dim MemberReply = Await New StudyMemberProxy().GetStudyMemberByPupilIDAsync(PupilID)
        If Not MemberReply.Success Then Return MemberReply
        Dim Excluded As List(Of Guid) = MemberReply.ModelList.Select(Function(m) m.Study.GetValueOrDefault).ToList
        Excluded.Add(FromStudy)
        Return RemoveStudies(Excluded, Reply)
    End Function

    ''' <summary>
    ''' The open studies a member can progress to: the unarchived studies other than the
    ''' member's own and those the member has already progressed to.
    ''' </summary>
    Public Async Function LoadMemberAvailableTransferToStudies(FromStudy As Guid, StudyMember As Guid) As Task(Of ServerReplyContext)
        Dim Reply = Await LoadLookupItemsAsync("Archive=0", False)
        If Not Reply.Success Then Return Reply
        Dim ProgressedReply = Await New StudyMemberProxy().StudyMemberLookupByPreviousStudyMemberAsync(StudyMember, False)
        If Not ProgressedReply.Success Then Return ProgressedReply
        Dim Excluded As List(Of Guid) = ProgressedReply.ModelList.Select(Function(m) m.Study).ToList
        Excluded.Add(FromStudy)
        Return RemoveStudies(Excluded, Reply)
    End Function

    Private Function RemoveStudies(Excluded As List(Of Guid), Reply As ServerReplyContext) As ServerReplyContext
        ' The matches are copied to a list first, because removing from vmLK while the live query
        ' is still enumerating it would fail.
        For Each LK In Me.vmLK.Where(Function(x) Excluded.Contains(x.ID)).ToList
            Me.vmLK.Remove(LK)
        Next
        ' Removals change what vmFilteredLK yields, so bindings are told to read it again.
        Me.RaisePropertyChanged("vmFilteredLK")
        Return Reply
    End Function

#End Region

End Class

#End Region
