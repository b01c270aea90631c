' Holds the team-member rows of an issue team as a list of item view models and keeps them in step
' with the server through IssueTeamMemberProxy. The rows are filled from a server reply (by member
' ID, user ID or issue team) or from a parent's model list, and saved back in one batched pass. In
' dependency mode the user lookups are read from ParentViewModel; otherwise LoadLookups fetches
' them once per instance. IncrementUpdateStages and UpdateListAsync share the same pending-row
' test, so a parent record card can count one stage and one progress step for this list.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class IssueTeamMemberViewModelCollection
  Inherits ListBaseViewModelCollection(Of IssueTeamMemberViewModel)

  Public Sub New()

  End Sub
  ''' <summary>
  ''' ParentViewModel falls back to ParentRecordCardViewModel when omitted, so lookups in dependency
  ''' mode come from the record card unless another parent is given.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As ICommonViewModel = Nothing,
                 Optional IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' Builds a sample collection holding one design-mode item, for use by designers.
  ''' </summary>
  Public Shared ReadOnly Property IssueTeamMemberViewModelCollection_DesignMode As IssueTeamMemberViewModelCollection
    Get
      Dim DesignModel As New IssueTeamMemberViewModelCollection
      DesignModel.vmList.Add(IssueTeamMemberViewModel.IssueTeamMemberViewModel_DesignMode)

      Return DesignModel
    End Get
  End Property

  ''' <summary>
  ''' On a failed reply or a reply without a model, the existing rows are left untouched and the
  ''' reply is still returned to the caller.
  ''' </summary>
  Public Overloads Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

    Dim IssueTeamMemberProxy As New IssueTeamMemberProxy
    Dim ServerReply = Await IssueTeamMemberProxy.GetIssueTeamMemberAsync(ID, False)

    If ServerReply.Success Then
      If ServerReply.Model IsNot Nothing Then
        vmList.Clear()
        ' The item view model is created with this collection as its owner; the model is attached
        ' after construction.
        Dim IssueTeamMemberViewModel As New IssueTeamMemberViewModel(Me, True)

        IssueTeamMemberViewModel.ItemModelBase = ServerReply.Model

        ' Only a standalone collection loads lookups; a dependent one reads them from its parent.
        If IsDependancyViewModel = False Then
          LookupsLoaded = Await LoadLookups()
        End If

        SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If

    Return ServerReply
  End Function
  ''' <summary>
  ''' The reply is returned whatever its outcome; LoadList only replaces the rows on success.
  ''' </summary>
  Public Async Function GetItemsByUserID(UserID As Guid) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))

    Dim IssueTeamMemberProxy As New IssueTeamMemberProxy
    Dim ServerReply = Await IssueTeamMemberProxy.GetIssueTeamMemberByUserIDAsync(UserID, False)

    LoadList(ServerReply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return ServerReply
  End Function
  Public Async Function GetItemsByIssueTeam(IssueTeam As Guid) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))

    Dim IssueTeamMemberProxy As New IssueTeamMemberProxy
    Dim ServerReply = Await IssueTeamMemberProxy.GetIssueTeamMemberByIssueTeamAsync(IssueTeam, False)

    LoadList(ServerReply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return ServerReply
  End Function

  ''' <summary>
  ''' On failure the current rows are kept, but the selection is still reset if any rows remain.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of IssueTeamMemberModel))

    If ServerReply.Success = True Then

      vmList.Clear()
      For Each Model In ServerReply.ModelList
        Dim IssueTeamMemberViewModel = New IssueTeamMemberViewModel(Me, True)
        IssueTeamMemberViewModel.ItemModelBase = Model
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub
  ''' <summary>
  ''' Replaces vmList with a new collection instance rather than clearing it. The change
  ''' notifications at the end let bindings move to the new instance. Rows are filled through
  ''' ItemModel, not ItemModelBase.
  ''' </summary>
  Public Sub LoadDependantList(ItemList As List(Of IssueTeamMemberModel))

    vmList = New ObservableCollection(Of IssueTeamMemberViewModel)
    For Each Model In ItemList
      Dim IssueTeamViewModel As New IssueTeamMemberViewModel(Me, True)
      With IssueTeamViewModel
        .ItemModel = Model
      End With
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  ''' <summary>
  ''' The row's ID is taken from the model's IssueTeamMember key before the model is attached, so
  ''' later lookups by ID, as in RefreshModifiedItem, can find it.
  ''' </summary>
  Public Function Add(IssueTeamMemberModel As IssueTeamMemberModel) As IssueTeamMemberViewModel
    Dim IssueTeamMemberViewModel As New IssueTeamMemberViewModel(Me, True)
    IssueTeamMemberViewModel.ID = IssueTeamMemberModel.IssueTeamMember
    IssueTeamMemberViewModel.ItemModelBase = IssueTeamMemberModel
    Return IssueTeamMemberViewModel
  End Function

  ''' <summary>
  ''' The ID must belong to a row in vmList, because the FirstOrDefault result is used directly to
  ''' raise the change notification.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault().RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Adds one stage in total, not one per row. For example, three pending rows add 1.0, matching
  ''' the single UpdateProgress step that UpdateListAsync adds when it saves those rows.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                  x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
        ParentRecordCardViewModel.UpdateStages += 1.0
      End If
    End If
  End Sub

  Private m_UserLK As List(Of LKUserViewModel)
  Public Property UserLK As List(Of LKUserViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
      Else
        Return m_UserLK
      End If
    End Get
    Set(ByVal value As List(Of LKUserViewModel))
      m_UserLK = value
    End Set
  End Property
  ''' <summary>
  ''' In standalone mode this depends on UserLK being set, which LoadLookups does on both its
  ''' success and failure paths.
  ''' </summary>
  Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
      Else
        Return UserLK.Where(Function(x) x.Archive = False).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' Deleted rows stay in vmList so UpdateListAsync can send them, but they are hidden here. The
  ''' visible rows are ordered by the user's last name.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IssueTeamMemberViewModel)
    Return vmList.Where(Function(x) x.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Deleted).OrderBy(Function(x) x.UserID_LastName)
  End Function

  ''' <summary>
  ''' Saves in three phases, each returning early on a failed reply: sync updates, then sync
  ''' deletions, then the full update of every pending model. If nothing is pending, the newly
  ''' created ServerReplyContext is returned as is.
  ''' </summary>
  Public Overloads Async Function UpdateListAsync() As Task(Of ServerReplyContext)

    Dim ServerReply As New ServerReplyContext
    Dim IssueTeamMemberProxy As New IssueTeamMemberProxy

    ' Sync Deleted List
    Dim syncModelList As New List(Of syncIssueTeamMemberModel)
    Dim syncDeletedList As New List(Of Guid)
    For Each IssueTeamMemberViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' The ElseIf means a deleted row whose lookup has ModifyProperties set goes into the sync
      ' update list, not the delete list.
      If IssueTeamMemberViewModel.LKIssueTeamMemberViewModel IsNot Nothing _
        AndAlso IssueTeamMemberViewModel.LKIssueTeamMemberViewModel.ModifyProperties = True Then
        Dim syncIssueTeamMemberModel As New syncIssueTeamMemberModel
        With syncIssueTeamMemberModel
          .IssueTeamMember = IssueTeamMemberViewModel.IssueTeamMember
          .IssueTeam = IssueTeamMemberViewModel.IssueTeam
          .UserID = IssueTeamMemberViewModel.UserID
        End With
        syncModelList.Add(syncIssueTeamMemberModel)
      ElseIf IssueTeamMemberViewModel.ItemModelBase.IsDeleted Then
        syncDeletedList.Add(IssueTeamMemberViewModel.IssueTeamMember)
      End If
    Next

    If syncModelList.Count > 0 Then
      ServerReply = Await IssueTeamMemberProxy.UpdateIssueTeamMemberListToSyncAsync(True, syncModelList, False)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
    End If

    If syncDeletedList.Count > 0 Then
      ServerReply = Await IssueTeamMemberProxy.DeleteIssueTeamMemberListToSyncAsync(True, syncDeletedList, False)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
    End If

    Dim ModelList = vmList.Where(Function(IssueTeamMemberViewModel) IssueTeamMemberViewModel.ItemModelBase IsNot Nothing AndAlso
                                 IssueTeamMemberViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(IssueTeamMemberViewModel) IssueTeamMemberViewModel.ItemModel).ToList

    If ModelList.Count > 0 Then
      ServerReply = Await IssueTeamMemberProxy.UpdateIssueTeamMemberListAsync(ModelList, False)
      If ServerReply.Success Then
        ' After a successful save, each added or modified row re-reads its lookup model. A failed
        ' lookup reply is skipped and does not change the returned reply.
        For Each IssueTeamMemberViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim LKServerReply = Await IssueTeamMemberProxy.IssueTeamMemberLookupItemAsync(IssueTeamMemberViewModel.IssueTeamMember, False)
          If LKServerReply.Success Then
            If IssueTeamMemberViewModel.LKIssueTeamMemberViewModel IsNot Nothing Then
              IssueTeamMemberViewModel.LKIssueTeamMemberViewModel.LKIssueTeamMemberModel = LKServerReply.Model
            End If
          End If

        Next
      End If

      ' Progress is advanced once whenever pending models were sent, whether or not the update
      ' succeeded.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.UpdateProgress += 1.0
      End If
    End If

    Return ServerReply

  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' The flag is set before the first await, so a second call made while the load is in progress
    ' returns True at once. In dependency mode the flag is set but nothing is loaded.
    If LookupsLoaded = False Then
      LookupsLoaded = True
      If IsDependancyViewModel = False Then

        Dim UserProxy As New UserProxy
        Dim LKServerReply = Await UserProxy.UserLookupAsync("", False)

        Dim UserLKList As New List(Of LKUserViewModel)
        If LKServerReply.Success Then
          For Each LK In LKServerReply.ModelList
            UserLKList.Add(New LKUserViewModel With {.LKUserModel = LK})
          Next
          UserLK = UserLKList
        Else
          ' A failed user lookup leaves an empty list rather than Nothing, so AvailableUserLK can
          ' still filter it.
          UserLK = New List(Of LKUserViewModel)
        End If

        RaisePropertyChanged("AvailableUserLK")
        RaisePropertyChanged("User_DisplayName")
        RaisePropertyChanged("UserID_DisplayName")

      End If
    End If

    ' Always returns True, so callers that assign the result to LookupsLoaded mark lookups loaded
    ' even after a failed fetch.
    Return True
  End Function

End Class
