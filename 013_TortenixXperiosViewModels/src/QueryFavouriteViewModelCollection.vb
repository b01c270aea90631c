' Holds a list of query-favourite item view models that can be filled from a proxy by user ID, by
' query ID, by a single ID or page by page, and saved back in one batch. Every fill goes through
' LoadListAsync, which wraps each server model in a QueryFavouriteViewModel whose parent is this
' collection. Query and user lookups come either from the parent view model, when
' IsDependancyViewModel is True, or from this collection's own fetch in LoadLookupsAsync, guarded
' by LookupsLoaded. UpdateListAsync sends changed models first, then runs per-item after-update
' code, and only then accepts changes and drops deleted items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Tools
Imports Tortenix.Xperios.DataProxy

Public Class QueryFavouriteViewModelCollection
  Inherits ListBaseViewModelCollection(Of QueryFavouriteViewModel)

#Region "Constructor"

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, and then every lookup getter reads from
  ''' ParentViewModel by name, so ParentViewModel must not be Nothing in that case.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
    MyBase.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False
    MyBase.InitialiseViewModel()
  End Sub

#End Region

#Region " ViewModel ColumnProperties"

  ''' <summary>
  ''' A user-defined label from UserGetLabelDsc wins; otherwise the language string is used, with
  ''' the English text as its fallback. The two labels below follow the same rule.
  ''' </summary>
  Public ReadOnly Property QueryFavourite_ColLabel As String
    Get
      Dim Dsc As String = ""
      If Not MyBase.UserGetLabelDsc("QueryFavourite", Dsc) Then
        Dsc = XperiosLanguage.GetLanguageString("QueryFavourite", "Query Favourite")
      End If
      Return Dsc
    End Get
  End Property

  Public ReadOnly Property QueryID_ColLabel As String
    Get
      Dim Dsc As String = ""
      If Not MyBase.UserGetLabelDsc("QueryID", Dsc) Then
        Dsc = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
      End If
      Return Dsc
    End Get
  End Property

  Public ReadOnly Property UserID_ColLabel As String
    Get
      Dim Dsc As String = ""
      If Not MyBase.UserGetLabelDsc("UserID", Dsc) Then
        Dsc = XperiosLanguage.GetLanguageString("UserID", "User ID")
      End If
      Return Dsc
    End Get
  End Property

#End Region

#Region "IncrementUpdateProgress"

  ''' <summary>
  ''' Adds one stage for the whole collection, not one per item: with three changed items
  ''' UpdateStages still grows by 1, matching the single UpdateProgress step in UpdateListAsync.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing AndAlso Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
      RootViewModel.UpdateStages += 1
    End If
  End Sub

#End Region

#Region "Lookups"

  Private m_QueryLK As List(Of LKQueryViewModel)
  ''' <summary>
  ''' While IsDependancyViewModel is True the getter ignores m_QueryLK, so a value assigned through
  ''' the setter is not returned until the flag is False.
  ''' </summary>
  Public Property QueryLK As List(Of LKQueryViewModel)
    Get
      If IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKQueryViewModel))("QueryLK")
      End If
      Return m_QueryLK
    End Get
    Set(value As List(Of LKQueryViewModel))
      m_QueryLK = value
    End Set
  End Property

  ''' <summary>
  ''' A standalone collection filters its own QueryLK under the "Query" key, while a dependent one
  ''' takes the parent's already filtered list.
  ''' </summary>
  Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
    Get
      If IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKQueryViewModel))("AvailableQueryLK")
      End If
      Return FilterLookup("Query", QueryLK)
    End Get
  End Property

  Private m_UserLK As List(Of LKUserViewModel)
  Public Property UserLK As List(Of LKUserViewModel)
    Get
      If IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
      End If
      Return m_UserLK
    End Get
    Set(value As List(Of LKUserViewModel))
      m_UserLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
    Get
      If IsDependancyViewModel Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
      End If
      Return FilterLookup("User", UserLK)
    End Get
  End Property


#End Region

#Region "Proxy"

  ''' <summary>
  ''' ClearList defaults to False here, so results are appended to the current items. The reply is
  ''' returned even on failure, in which case LoadListAsync leaves the list unchanged.
  ''' </summary>
  Public Async Function GetItemsByUserIDAsync(ByVal UserID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of QueryFavouriteModel))
    Dim ServerReply = Await New QueryFavouriteProxy(UseMaster, False).GetQueryFavouriteModelListByUserIDAsync(UserID)
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

#End Region

#Region " Load "

  ''' <summary>
  ''' On a failed reply nothing is cleared and no change notifications are raised.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of QueryFavouriteModel), Optional ByVal ClearList As Boolean = True) As Task
    If ServerReply.Success Then

      If ClearList Then VmList.Clear()

      For Each Model In ServerReply.ModelList
        ' Items are loaded one at a time in reply order, each awaiting its own data load before
        ' the next starts.
        Await New QueryFavouriteViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")

    End If

  End Function

#End Region

#Region " LoadDependant "

  ''' <summary>
  ''' Existing items are matched on QueryFavourite and get the new model in place, so no duplicates
  ''' are created. Linked tables are loaded too, but no list notifications are raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of QueryFavouriteModel)) As Task
    For Each Model In ItemList
      Dim VM As QueryFavouriteViewModel = Me.VmList.Where(Function(x) x.QueryFavourite = Model.QueryFavourite).FirstOrDefault
      If VM Is Nothing Then
        VM = New QueryFavouriteViewModel(Me, True, Model, Nothing, False)
      Else
        VM.ItemModel = Model
      End If
      Await VM.InitialiseDataloadAsync()
      Await VM.GetLinkedTablesAsync()
    Next
  End Function

#End Region

#Region " Update List "
  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext

    Dim Proxy As New QueryFavouriteProxy(UseMaster, False)
    ' Only models that need updating for the given ObjectStateAction are sent. When there are
    ' none, the server call is skipped but the per-item process code below still runs.
    Dim ModelList = (From QueryFavouriteViewModel In Me.VmList Where QueryFavouriteViewModel.ItemModelBase IsNot Nothing AndAlso QueryFavouriteViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select QueryFavouriteViewModel.ItemModel).ToList
    If ModelList.Count > 0 Then
      ServerReply = Await Proxy.UpdateQueryFavouriteModelListAsync(ModelList)

      If ServerReply.Success Then
        ' The first failing after-update hook stops the method before UpdateProgress is advanced
        ' or any changes are accepted.
        For Each VM In From QueryFavouriteViewModel In Me.VmList Where QueryFavouriteViewModel.ItemModelBase IsNot Nothing AndAlso QueryFavouriteViewModel.ItemModelBase.WasAddedOrModifiedOrDeleted
          ServerReply = Await VM.AfterUpdateUserCodeAsync
          If Not ServerReply.Success Then
            Return ServerReply
          End If
        Next
        If RootViewModel IsNot Nothing Then
          RootViewModel.UpdateProgress += 1
        End If
      Else
        Return ServerReply
      End If
    End If

    ' This runs for every item, changed or not. On failure that item's Modified flag is cleared
    ' and AcceptAllChanges is skipped for all items.
    For Each VM In Me.VmList
      ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        VM.Modified = False
        Return ServerReply
      End If
    Next

    ' ToList takes a copy so items can be removed from VmList inside the loop without breaking the
    ' enumeration.
    For Each VM In (From QueryFavouriteViewModel In Me.VmList Where QueryFavouriteViewModel.ItemModelBase IsNot Nothing AndAlso QueryFavouriteViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      VM.ItemModel.AcceptAllChanges()
      If VM.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        Me.VmList.Remove(VM)
      End If
    Next

    ' This is the last reply seen: the reply from the last hook, or an empty ServerReplyContext
    ' when VmList is empty and nothing was sent.
    Return ServerReply

  End Function
#End Region

#Region " Load Lookup "

  ''' <summary>
  ''' A dependent collection fetches nothing and just marks the lookups as loaded, because its
  ''' getters read the parent. The result is always True, even when both fetches failed.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    If Not LookupsLoaded Then
      If Not IsDependancyViewModel Then

        'QueryLook\Up
        Dim ServerReply = Await New QueryProxy(UseMaster, False).QueryLookupAsync("")
        Dim tmpQueryLK As New List(Of LKQueryViewModel)
        If ServerReply.Success Then
          For Each Model In ServerReply.ModelList
            tmpQueryLK.Add(New LKQueryViewModel With {.LKQueryModel = Model})
          Next
          QueryLK = tmpQueryLK
        Else
          ' A failed fetch still leaves an empty list, so FilterLookup and bindings never see
          ' Nothing.
          QueryLK = New List(Of LKQueryViewModel)
        End If
        RaisePropertyChanged("AvailableQueryLK")
        ' Display-name columns depend on the lookup, so they are refreshed as well.
        RaisePropertyChanged("QueryID_DisplayName")
        'UserLook\Up
        Dim UserServerReply = Await New UserProxy(UseMaster, False).UserLookupAsync("")
        Dim tmpUserLK As New List(Of LKUserViewModel)
        If UserServerReply.Success Then
          For Each Model In UserServerReply.ModelList
            tmpUserLK.Add(New LKUserViewModel With {.LKUserModel = Model})
          Next
          UserLK = tmpUserLK
        Else
          UserLK = New List(Of LKUserViewModel)
        End If
        RaisePropertyChanged("AvailableUserLK")
        RaisePropertyChanged("UserID_DisplayName")

      End If

      LookupsLoaded = True
    End If

    Return True

  End Function


#End Region

#Region "Contructors"

  ''' <summary>
  ''' The list is cleared only when a model actually came back, so a failed or empty reply keeps the
  ''' current items.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim ServerModelReply = Await New QueryFavouriteProxy(UseMaster, False).GetQueryFavouriteModelAsync(ID)

    If ServerModelReply.Success Then
      If ServerModelReply.Model IsNot Nothing Then
        Me.VmList.Clear()
        Await New QueryFavouriteViewModel(Me, True, ServerModelReply.Model, Nothing, False).InitialiseDataloadAsync()

        If Not IsDependancyViewModel Then
          LookupsLoaded = Await LoadLookupsAsync()
        End If

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
      End If
    End If

    Return ServerModelReply

  End Function

#End Region

#Region " Get List "

  ''' <summary>
  ''' An Offset of 0 clears the list and later pages append: Offset 0, Take 50 replaces the items,
  ''' then Offset 50, Take 50 adds the next page.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Using Proxy As New QueryFavouriteProxy(UseMaster, False)
      Dim ServerModelListReply = Await Proxy.GetQueryFavouriteModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await LoadListAsync(ServerModelListReply, (Offset = 0))
      Return ServerModelListReply.ToServerReplyContext
    End Using

  End Function

#End Region

  ''' <summary>
  ''' Behaves like GetItemsByUserIDAsync, but filters by query ID.
  ''' </summary>
  Public Async Function GetItemsByQueryIDAsync(ByVal QueryID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of QueryFavouriteModel))
    Dim ServerReply = Await New QueryFavouriteProxy(UseMaster, False).GetQueryFavouriteModelListByQueryIDAsync(QueryID)
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

End Class
