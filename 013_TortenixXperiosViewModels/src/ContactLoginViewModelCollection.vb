' Wraps a list of ContactLoginViewModel items that are loaded from and saved through
' ContactLoginProxy. GetItemAsync, GetListAsync and GetItemsByContactIDAsync fetch models, and
' each model is given an item view model built with this collection as its parent. UpdateListAsync
' sends the changed models in one batch, runs the per-item hooks, then accepts the changes and
' drops deleted items. IncrementUpdateStages and UpdateListAsync share RootViewModel counters for
' staging and progress. The column label properties supply captions.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ContactLoginViewModelCollection
  Inherits ListBaseViewModelCollection(Of ContactLoginViewModel)
#Region " Constructors "

  ''' <summary>
  ''' The root is set before InitialiseViewModel runs. IsDependancyViewModel defaults to True, and
  ''' in that case the fetch methods skip LoadLookupsAsync.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    InitialiseViewModel()

  End Sub

#End Region


#Region " Properties "

  ''' <summary>
  ''' Each _ColLabel property first asks UserGetLabelDsc for a custom caption. Only when that
  ''' returns False does it fall back to the language string keyed by the field name, with the
  ''' second argument as the default text.
  ''' </summary>
  Public ReadOnly Property ContactID_ColLabel As String
    Get
      Dim _Desc As String = ""
      Dim _GotDesc As Boolean = Me.UserGetLabelDsc("ContactID", _Desc)
      If _GotDesc = True Then
        Return _Desc
      End If

      Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
    End Get
  End Property
  Public ReadOnly Property ContactLogin_ColLabel As String
    Get
      Dim _Desc As String = ""
      Dim _GotDesc As Boolean = Me.UserGetLabelDsc("ContactLogin", _Desc)
      If _GotDesc = True Then
        Return _Desc
      End If

      Return XperiosLanguage.GetLanguageString("ContactLogin", "Contact Login")
    End Get
  End Property
  Public ReadOnly Property DateStamp_ColLabel As String
    Get
      Dim _Desc As String = ""
      Dim _GotDesc As Boolean = Me.UserGetLabelDsc("DateStamp", _Desc)
      If _GotDesc = True Then
        Return _Desc
      End If

      Return XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
    End Get
  End Property
  Public ReadOnly Property IP4Address_ColLabel As String
    Get
      Dim _Desc As String = ""
      Dim _GotDesc As Boolean = Me.UserGetLabelDsc("IP4Address", _Desc)
      If _GotDesc = True Then
        Return _Desc
      End If

      Return XperiosLanguage.GetLanguageString("IP4Address", "IP4 Address")
    End Get
  End Property
  Public ReadOnly Property IP6Address_ColLabel As String
    Get
      Dim _Desc As String = ""
      Dim _GotDesc As Boolean = Me.UserGetLabelDsc("IP6Address", _Desc)
      If _GotDesc = True Then
        Return _Desc
      End If

      Return XperiosLanguage.GetLanguageString("IP6Address", "IP6 Address")
    End Get
  End Property
  Public ReadOnly Property PlatformName_ColLabel As String
    Get
      Dim _Desc As String = ""
      Dim _GotDesc As Boolean = Me.UserGetLabelDsc("PlatformName", _Desc)
      If _GotDesc = True Then
        Return _Desc
      End If

      Return XperiosLanguage.GetLanguageString("PlatformName", "Platform Name")
    End Get
  End Property

  ''' <summary>
  ''' Adds one stage at most, however many items have pending changes. For example, three changed
  ''' items still add 1 to UpdateStages. It does nothing when there is no root view model.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel IsNot Nothing Then
      If Me.VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count <> 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub
#End Region

#Region " Server Communication Methods "


  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim _ServerReply = Await (New ContactLoginProxy(Me.UseMaster, False)).GetContactLoginModelAsync(ID)
    ' On failure, or when no model comes back, it returns before clearing, so the current list
    ' stays as it was.
    If _ServerReply.Success = False OrElse _ServerReply.Model Is Nothing Then
      Return _ServerReply
    End If

    Me.VmList.Clear()

    Await (New ContactLoginViewModel(Me, True, _ServerReply.Model)).InitialiseDataloadAsync
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Me.RaisePropertyChanged("VmList")
    Me.RaisePropertyChanged("VmFilteredList")

    Return _ServerReply
  End Function

  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Using _Proxy As New ContactLoginProxy(Me.UseMaster, False)

      Dim _ServerReply = Await _Proxy.GetContactLoginModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      ' Only the first page clears the list. For example, Offset 0 with Take 50 replaces the list,
      ' while Offset 50 appends to it.
      Await Me.LoadListAsync(_ServerReply, Offset = 0)

      Return _ServerReply.ToServerReplyContext
    End Using

  End Function

  Public Async Function GetItemsByContactIDAsync(ByVal ContactID As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactLoginModel))
    Dim _ServerReply = Await (New ContactLoginProxy(Me.UseMaster, False)).GetContactLoginModelListByContactIDAsync(ContactID)
    ' ClearList defaults to False here, so results are appended, unlike LoadListAsync's own
    ' default of True.
    Await Me.LoadListAsync(_ServerReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return _ServerReply
  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ContactLoginModel), Optional ByVal ClearList As Boolean = True) As Task

    ' An unsuccessful reply leaves the list untouched and raises no change notifications.
    If ServerReply.Success Then
      If ClearList = True Then Me.VmList.Clear()

      For Each _ContactLoginModel In ServerReply.ModelList
        Await (New ContactLoginViewModel(Me, True, _ContactLoginModel)).InitialiseDataloadAsync
      Next

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If

  End Function

  ''' <summary>
  ''' Items are matched on the ContactLogin value, and when there are duplicates the first match
  ''' wins. A matched view model has its model replaced, and an unmatched model gets a new view
  ''' model. Either way it is reinitialised and its linked tables are reloaded.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ContactLoginModel)) As Task

    Dim _VM As ContactLoginViewModel

    For Each _Model In ItemList

      'ADD/UPDATE THE VIEW MODEL FROM THE PRIMARY KEYS
      _VM = Me.VmList.Where(Function(x) x.ContactLogin = _Model.ContactLogin).FirstOrDefault
      If _VM Is Nothing Then
        _VM = New ContactLoginViewModel(Me, True, _Model)
      Else
        _VM.ItemModel = _Model
      End If

      Await _VM.InitialiseDataloadAsync
      Await _VM.GetLinkedTablesAsync
    Next
  End Function

  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim _ServerReply As New ServerReplyContext

    Dim _Proxy = New ContactLoginProxy(Me.UseMaster, False)

    'UPDATE THE LIST OF DATA SOURCE MODELS
    Dim _ContactLoginModelList = (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList
    If _ContactLoginModelList.Count > 0 Then
      _ServerReply = Await _Proxy.UpdateContactLoginModelListAsync(_ContactLoginModelList)
      If _ServerReply.Success = False Then
        Return _ServerReply
      End If

      'CALL USER CODE IF ANY ASYNCHRONOUS DATABASE CALLS ARE REQUIRED
      For Each _ItemVM In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        _ServerReply = Await _ItemVM.AfterUpdateUserCodeAsync
        If _ServerReply.Success = False Then
          Return _ServerReply
        End If
      Next

      ' Progress advances once per batch sent, matching the single stage added by
      ' IncrementUpdateStages.
      If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1
    End If

    'CALL POST UPDATE PROCESSING USER CODE
    For Each _ItemVM In Me.VmList
      _ServerReply = Await _ItemVM.AfterUpdateProcessUserCodeAsync
      If _ServerReply.Success = False Then
        _ItemVM.Modified = False
        Return _ServerReply
      End If
    Next

    'REMOVE DELETED ITEMS FROM THE LIST
    For Each _ByePye In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      _ByePye.ItemModel.AcceptAllChanges()
      If _ByePye.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then Me.VmList.Remove(_ByePye)
    Next

    Return _ServerReply
  End Function

#End Region

#Region " Lookup Specific Methods "

  ''' <summary>
  ''' No lookups are needed for this list, so loading always reports success.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function
#End Region
End Class
