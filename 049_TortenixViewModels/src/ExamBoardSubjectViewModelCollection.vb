' Wraps a list of exam-board/subject view models that are loaded from the server through
' ExamBoardSubjectProxy, and writes changed models back in one batch. The GetItem and GetItemsBy
' methods fetch replies and rebuild the list, and LoadList does the rebuild for the list queries.
' IncrementUpdateStages and UpdateListAsync each add one to the parent record card's counters, so
' stages and progress stay matched. The lookup lists for exam boards and subjects come from the
' parent view model in dependency mode. Otherwise LoadLookups fetches them once and keeps them in
' local fields.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class ExamBoardSubjectViewModelCollection
  Inherits ListBaseViewModelCollection(Of ExamBoardSubjectViewModel)

  ''' <summary>
  ''' Used by the design-mode property, which fills the list by hand and sets no parents.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' When no separate parent is given, the record card also serves as the parent that lookup
    ' properties read from.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ExamBoardSubjectModel))
    ' A failed reply leaves the existing list untouched, but the selection step below still runs
    ' on whatever items are already there.
    If ServerReply.Success Then
      Me.vmList.Clear()
      For Each Model As ExamBoardSubjectModel In ServerReply.ModelList
        ' Each model gets a new view model built with this collection as its parent and marked
        ' with True.
        Dim NewVM As New ExamBoardSubjectViewModel(Me, True) With {
            .ItemModelBase = Model
          }
      Next

      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")
    End If

    If Me.vmList.Count > 0 Then
      Me.SetSelected(-1, True)
    End If
  End Sub

  Public Sub LoadDependantList(ItemList As List(Of ExamBoardSubjectModel))
    'Setup new list
    vmList = New ObservableCollection(Of ExamBoardSubjectViewModel)
    'Load Items into the list
    For Each Item In ItemList
      Dim NewVM = New ExamBoardSubjectViewModel(Me, True) With {
        .ItemModel = Item
      }
    Next
    'Set Selected index to allow edits by default
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    'Raise Check Changed
    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub

#Region "Collection Functions"
  ''' <summary>
  ''' Add Item to the List Collection
  ''' </summary>
  ''' <param name="ExamBoardSubjectModel"></param>
  ''' <returns></returns>
  Public Function Add(ExamBoardSubjectModel As ExamBoardSubjectModel) As ExamBoardSubjectViewModel
    ' The new view model's ID is taken from the model's ExamBoardSubject value, and the new view
    ' model is returned to the caller.
    Return New ExamBoardSubjectViewModel(Me, True) With {
      .ID = ExamBoardSubjectModel.ExamBoardSubject,
      .ItemModelBase = ExamBoardSubjectModel
    }
  End Function
#End Region

#Region "IListBaseViewModel"
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Only the first view model whose ID matches gets the change notification.
    Dim x = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
    x.RaisePropertyChanged("")
  End Sub
#End Region

#Region "IUpdateableViewModel Implementations"
  Public Overloads Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      ' One stage is added if any item has changes, however many there are. For example, three
      ' modified items add one stage, matching the single batch send and the single progress step
      ' in UpdateListAsync. Items without a model are skipped.
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub
#End Region

#Region "Properties"
  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      ' In dependency mode the value is read from the parent by property name, and the local field
      ' is ignored even if the setter has written to it.
      If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK") Else Return m_ExamBoardLK
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      m_ExamBoardLK = value
    End Set
  End Property
  Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      ' Archived entries are filtered out, and a new list is built on each read.
      If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK") Else Return ExamBoardLK.Where(Function(x) Not x.Archive).ToList
    End Get
  End Property
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK") Else Return m_SubjectLK
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK") Else Return SubjectLK.Where(Function(x) Not x.Archive).ToList
    End Get
  End Property
#End Region

  ''' <summary>
  ''' A fresh collection holding one design-time item is built on every read.
  ''' </summary>
  Public Shared ReadOnly Property ExamBoardSubjectViewModelCollection_DesignMode As ExamBoardSubjectViewModelCollection
    Get
      Dim temp As New ExamBoardSubjectViewModelCollection
      temp.vmList.Add(ExamBoardSubjectViewModel.ExamBoardSubjectViewModel_DesignMode)
      Return temp
    End Get
  End Property

#Region "Proxy Methods"
  Public Overloads Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
    With New ExamBoardSubjectProxy
      Dim ServerReply = Await .GetExamBoardSubjectAsync(ID, False)
      ' The list is only rebuilt when the call succeeds and returns a model; otherwise the old
      ' list stays and the reply is still returned.
      If ServerReply.Success Then
        If ServerReply.Model IsNot Nothing Then
          Me.vmList.Clear()
          Dim NewVM = New ExamBoardSubjectViewModel(Me, True) With {
            .ItemModelBase = ServerReply.Model
          }
          ' Lookups are loaded before SetSelected, so a standalone collection has its lists ready
          ' when the selection is applied.
          If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
          End If
          Me.SetSelected(-1, True)
          Me.RaisePropertyChanged("vmList")
          Me.RaisePropertyChanged("vmFilteredList")

        End If
      End If
      Return ServerReply
    End With
  End Function

  Public Overloads Async Function GetItemsByExamBoard(ExamBoard As System.Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))
    With New ExamBoardSubjectProxy
      Dim ServerReply = Await .GetExamBoardSubjectByExamBoardAsync(ExamBoard, False)
      ' The list is rebuilt before the lookups are requested, and the lookups are requested even
      ' if the reply failed.
      LoadList(ServerReply)
      If Not Me.IsDependancyViewModel Then
        Me.LookupsLoaded = Await Me.LoadLookups
      End If
      Return ServerReply
    End With

  End Function

  Public Overloads Async Function GetItemsBySubject(Subject As System.Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))
    With New ExamBoardSubjectProxy
      Dim ServerReply = Await .GetExamBoardSubjectBySubjectAsync(Subject, False)
      ' Same order as GetItemsByExamBoard: rebuild from the reply, then load lookups when
      ' standalone.
      LoadList(ServerReply)
      If Not Me.IsDependancyViewModel Then
        Me.LookupsLoaded = Await Me.LoadLookups
      End If
      Return ServerReply
    End With

  End Function

  Public Overloads Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim Reply As New ServerReplyContext
    With New ExamBoardSubjectProxy
      'Collect all changed Models
      Dim ChangedItemsList = (From ExamBoardSubjectViewModel As ExamBoardSubjectViewModel In Me.vmList Where ExamBoardSubjectViewModel.ItemModelBase IsNot Nothing AndAlso ExamBoardSubjectViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select ExamBoardSubjectViewModel.ItemModel).ToList
      ' With no changes, the server is not called and a default ServerReplyContext is returned.
      If ChangedItemsList.Count > 0 Then
        Reply = Await .UpdateExamBoardSubjectListAsync(ChangedItemsList, False)
        If Me.ParentRecordCardViewModel IsNot Nothing Then
          ' Progress is increased after the call whether or not the reply succeeded.
          ParentRecordCardViewModel.UpdateProgress += 1
        End If
      End If

    End With

    Return Reply
  End Function

#End Region

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If Not Me.LookupsLoaded Then
      ' The flag is set before the first await, so a second call made while the fetch is running
      ' returns at once instead of fetching again. A failed fetch still leaves the flag set.
      Me.LookupsLoaded = True
      ' In dependency mode nothing is fetched, because the lookup properties read from the parent.
      If Not IsDependancyViewModel Then
        With New Tortenix.DataProxy.ExamBoardProxy
          Dim ServerReply = Await .ExamBoardLookupAsync("", False)
          Dim TempList As New List(Of LKExamBoardViewModel)
          If ServerReply.Success Then
            For Each Item In ServerReply.ModelList
              Dim NewItem As New LKExamBoardViewModel With {
                .LKExamBoardModel = Item
              }
              TempList.Add(NewItem)
            Next
            Me.ExamBoardLK = TempList
          Else
            ' A failed lookup stores an empty list instead of Nothing, so AvailableExamBoardLK can
            ' still filter it.
            Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
          End If
          RaisePropertyChanged("AvailableExamBoardLK")
          RaisePropertyChanged("ExamBoard_DisplayName")
          RaisePropertyChanged("ExamBoard_DisplayName")
        End With
        With New Tortenix.DataProxy.SubjectProxy
          Dim ServerReply = Await .SubjectLookupAsync("", False)
          Dim TempList As New List(Of LKSubjectViewModel)
          If ServerReply.Success Then
            For Each Item In ServerReply.ModelList
              Dim NewItem As New LKSubjectViewModel With {
                .LKSubjectModel = Item
              }
              TempList.Add(NewItem)
            Next
            Me.SubjectLK = TempList
          Else
            ' As with exam boards, a failed reply leaves an empty list.
            Me.SubjectLK = New List(Of LKSubjectViewModel)
          End If
          RaisePropertyChanged("AvailableSubjectLK")
          RaisePropertyChanged("Subject_DisplayName")
          RaisePropertyChanged("Subject_DisplayName")
        End With
      End If
    End If
    ' Always returns True, and the Get methods store this value in LookupsLoaded.
    Return True
  End Function
End Class
