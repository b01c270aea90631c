' Exposes one room record for data binding, with each stored field (CreatedDate, Room, RoomName,
' RoomType) paired with label, visibility and tooltip properties that consult user-code hooks
' before falling back to defaults. Setters write straight into ItemModel, mark the model and this
' item dirty, flag the parent collection when attached, and pass the pre-edit value to
' PropertyModified. GetItemAsync fetches through RoomProxy, replaces the model, runs the
' linked-table and after-load hooks, then notifies every binding and clears the dirty flag.
' SaveDataAsync runs the before-update hook, the proxy update and the after-update hook in
' sequence, stopping at the first failure.
Imports System.ComponentModel
Imports System.Dynamic
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels.TortenixCoreViewModelInterfaces

Partial Public Class RoomViewModel : Inherits ListModifyItemBaseViewModel

  Public ReadOnly Property RoomTypeEnums As IEnumerable(Of KeyValuePair(Of Models.RoomModel.RoomTypeEnum, String))
    Get
      ' Builds key/label pairs for every RoomTypeEnum value and sorts them by display text,
      ' producing a new sequence on each read.
      Dim lst As List(Of KeyValuePair(Of Models.RoomModel.RoomTypeEnum, String)) = CoreFunctions.GetEnumList(Of Models.RoomModel.RoomTypeEnum)()
      Return lst.OrderBy(Function(x) x.Value)
    End Get
  End Property

  Public ReadOnly Property SelectedRoomType As KeyValuePair(Of Models.RoomModel.RoomTypeEnum, String)
    Get
      ' Compares each key as an Integer with the Byte? RoomType; when RoomType is Nothing the
      ' comparison is Nothing, no pair matches, and FirstOrDefault returns a default pair whose
      ' Value is Nothing.
      Return RoomTypeEnums.Where(Function(x) CType(x.Key, Integer) = RoomType).FirstOrDefault
    End Get

  End Property

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public Shadows ReadOnly Property ParentCollection As RoomViewModelCollection
    Get
      ' Casts the base ParentListCollection to the room collection type; Shadows means callers
      ' holding a base-typed reference still reach the base member.
      Return MyBase.ParentListCollection
    End Get
  End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

  Public Shadows Property ItemModel As Models.RoomModel
    Get
      ' Typed view over ItemModelBase, which the constructor and GetItemAsync fill.
      Return ItemModelBase
    End Get
    Set(value As Models.RoomModel)
      ItemModelBase = value
    End Set
  End Property


  <VSEditor("tblRoom", "CreatedDate")>
  Public Property CreatedDate As DateTimeOffset
    Get
      ' Design-time previews get the default value without touching a model.
      If Bootstrapper.IsDesignMode Then Return Nothing
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.CreatedDate
    End Get
    Set(value As DateTimeOffset)
      If ItemModel IsNot Nothing Then
        Dim OrigValue As DateTimeOffset
        OrigValue = ItemModel.CreatedDate
        ' Change notification fires only when ChangePropertyValue reports a change, but the lines
        ' below always mark the model and item modified, even if the same value is assigned.
        If ChangePropertyValue(ItemModel.CreatedDate, value, "CreatedDate") Then RaisePropertyChanged("CreatedDate")
        ItemModel.MarkAsModified()
        ' Only attached items, which the constructor added to the collection's VmList, propagate
        ' the dirty flag upward.
        If Me.Attached Then ParentCollection.Modified = True
        [Modified] = True
        ' OrigValue was read before ChangePropertyValue, so PropertyModified receives the value
        ' from before the edit.
        PropertyModified(Of DateTimeOffset)("CreatedDate", OrigValue, True)
      End If
    End Set
  End Property


  Public ReadOnly Property CreatedDate_Label As String 
    Get
      CreatedDate_Label = ""
      ' When UserGetLabelDsc returns True, Exit Property returns whatever CreatedDate_Label holds
      ' after the call; otherwise the language lookup supplies the text, falling back to "Created
      ' Date".
      If UserGetLabelDsc("CreatedDate", CreatedDate_Label) Then Exit Property
      Return ZendevioLanguage.GetLanguageString("CreatedDate", "Created Date")
    End Get
  End Property


  Public ReadOnly Property CreatedDate_Visible As Boolean
    Get
      ' NoneVisible hides the field and AllVisible shows it; a parent-defined result shows it in
      ' every view mode here; any other result hides it.
      Select Case UserCodeCheckVisibility("CreatedDate")
        Case CheckVisibilityEnum.NoneVisible : Return False
        Case CheckVisibilityEnum.AllVisible : Return True
        Case CheckVisibilityEnum.VisibleDefinedByParent
          Select Case ViewMode
          End Select
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property CreatedDate_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("CreatedDate")
      ' In VB, Nothing equals "", so a missing user tooltip also falls back to the default text.
      If ToolTip = "" Then Return "Enter CreatedDate"
      Return ToolTip
    End Get
  End Property


  <VSEditor("tblRoom", "Room")>
  Public Property Room As Guid 
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.Room
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OrigValue As Guid 
        OrigValue = ItemModel.Room
        If ChangePropertyValue(ItemModel.Room, value, "Room") Then RaisePropertyChanged("Room")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        [Modified] = True
        PropertyModified(Of Guid)("Room", OrigValue, True)
      End If
    End Set
  End Property


  Public ReadOnly Property Room_Label As String 
    Get
      Room_Label = ""
      If UserGetLabelDsc("Room", Room_Label) Then Exit Property
      Return ZendevioLanguage.GetLanguageString("Room", "Room")
    End Get
  End Property


  Public ReadOnly Property Room_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Room")
        Case CheckVisibilityEnum.NoneVisible : Return False
        Case CheckVisibilityEnum.AllVisible : Return True
        Case CheckVisibilityEnum.VisibleDefinedByParent
          Select Case ViewMode
          End Select
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property Room_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("Room")
      If ToolTip = "" Then Return "Enter Room"
      Return ToolTip
    End Get
  End Property


  <VSEditor("tblRoom", "RoomName", MaxLength:=200)>
  Public Property RoomName As String 
    Get
      If Bootstrapper.IsDesignMode Then Return "(RoomName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.RoomName
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, so bindings cannot clear the name to Nothing,
      ' although "" is accepted.
      If value Is Nothing Then Exit Property
      If ItemModel IsNot Nothing Then
        Dim OrigValue As String 
        OrigValue = ItemModel.RoomName
        If ChangePropertyValue(ItemModel.RoomName, value, "RoomName") Then RaisePropertyChanged("RoomName")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        [Modified] = True
        PropertyModified(Of String)("RoomName", OrigValue, True)
      End If
    End Set
  End Property


  Public ReadOnly Property RoomName_Label As String 
    Get
      RoomName_Label = ""
      If UserGetLabelDsc("RoomName", RoomName_Label) Then Exit Property
      Return ZendevioLanguage.GetLanguageString("RoomName", "Room Name")
    End Get
  End Property


  Public ReadOnly Property RoomName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RoomName")
        Case CheckVisibilityEnum.NoneVisible : Return False
        Case CheckVisibilityEnum.AllVisible : Return True
        Case CheckVisibilityEnum.VisibleDefinedByParent
          Select Case ViewMode
            Case ViewModeEnum.List
              ' In list view an empty or Nothing name hides the field, for example RoomName ""
              ' gives False and "A" gives True; other view modes always show it.
              If RoomName = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
        Case Else : Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property RoomName_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("RoomName")
      If ToolTip = "" Then Return "Enter RoomName"
      Return ToolTip
    End Get
  End Property


  Public ReadOnly Property RoomType_Formatted As String 
    Get
      RoomType_Formatted = ""
      ' A user-supplied formatted value wins; otherwise 1 gives "Chat", 2 gives "Lesson", and any
      ' other value, including Nothing, gives "".
      If UserGetFormattedValue("RoomType", RoomType_Formatted) Then Exit Property
      Select Case RoomType
        Case 1 : Return "Chat"
        Case 2 : Return "Lesson"
        Case Else : Return ""
      End Select
    End Get
  End Property


  <VSEditor("tblRoom", "RoomType")>
  Public Property RoomType As Byte? 
    Get
      ' Design-time previews show type 1.
      If Bootstrapper.IsDesignMode Then Return New Byte?(1)
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.RoomType
    End Get
    Set(value As Byte?)
      ' Nothing is ignored, so value.Value below cannot fail.
      If value Is Nothing Then Exit Property
      If ItemModel IsNot Nothing Then
        Dim OrigValue As Byte? 
        OrigValue = ItemModel.RoomType
        ' RoomType_Formatted is derived from RoomType, so both notifications are raised together
        ' when the value changes.
        If ChangePropertyValue(ItemModel.RoomType, value.Value, "RoomType") Then
          RaisePropertyChanged("RoomType")
          RaisePropertyChanged("RoomType_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        [Modified] = True
        PropertyModified(Of Byte?)("RoomType", OrigValue, True)
      End If
    End Set
  End Property


  Public ReadOnly Property RoomType_Label As String 
    Get
      RoomType_Label = ""
      If UserGetLabelDsc("RoomType", RoomType_Label) Then Exit Property
      Return ZendevioLanguage.GetLanguageString("RoomType", "Room Type")
    End Get
  End Property


  Public ReadOnly Property RoomType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RoomType")
        Case CheckVisibilityEnum.NoneVisible : Return False
        Case CheckVisibilityEnum.AllVisible : Return True
        Case CheckVisibilityEnum.VisibleDefinedByParent
          Select Case ViewMode
          End Select
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property RoomType_Chat_Visible() As Boolean
    Get
      ' Visibility of the Chat option within the type choice; unlike the field-level checks, a
      ' parent-defined result shows it without looking at ViewMode.
      Select Case UserCodeCheckVisibility("RoomType_Chat")
        Case CheckVisibilityEnum.NoneVisible : Return False
        Case CheckVisibilityEnum.AllVisible : Return True
        Case CheckVisibilityEnum.VisibleDefinedByParent : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RoomType_Lesson_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RoomType_Lesson")
        Case CheckVisibilityEnum.NoneVisible : Return False
        Case CheckVisibilityEnum.AllVisible : Return True
        Case CheckVisibilityEnum.VisibleDefinedByParent : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RoomType_ToolTip As String
    Get
      Dim ToolTip As String = Me.UserDefinedToolTip("RoomType")
      If ToolTip = "" Then Return "Enter RoomType"
      Return ToolTip
    End Get
  End Property

  Public Shadows ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Items constructed without a collection yield Nothing instead of failing.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  Sub New(ParentCollection As RoomViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
    ' Parent and model are assigned before InitialiseViewModel and DefineMenuToolBar so both can
    ' see them; Attach True requires a non-Nothing ParentCollection because the item is added to
    ' its VmList.
    MyBase.ParentListCollection = ParentCollection
    ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    If Attach Then Me.ParentCollection.VmList.Add(Me)
    ItemTypeDsc = "Rooms"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Shared ReadOnly Property RoomViewModel_DesignMode As RoomViewModel
    Get
      ' The model is assigned after construction, so initialisation for the design-time instance
      ' runs with no model present.
      Dim vm As New RoomViewModel(New RoomViewModelCollection, True, Nothing)
      Dim m As New Models.RoomModel
      vm.ItemModelBase = m
      Return vm
    End Get
  End Property

  Public Async Function EnsureItemLoadedAsync() As Threading.Tasks.Task(Of ServerReplyContext) 
    ' Fetches only when no model is loaded; otherwise it returns a new default reply context
    ' without a server call.
    If ItemModel Is Nothing Then Return Await GetItemAsync()
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' Reloads using the key held by the current model, via the Room property.
    Return Await GetItemAsync(Room, IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(ID As Guid,  Optional IncludeDependantsMask As Int32 = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' The mask is stored before UpdateRequiredAsync runs; when that returns False, nothing is
    ' fetched and a default reply context is returned.
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
    ' Standalone items load their own lookups; items inside a collection skip this step.
    If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
    BeforeGetItem()
    Dim res As ServerModelReplyContext(Of Models.RoomModel) = Await (New DataProxy.RoomProxy(UseMaster)).GetRoomAsync(ID)
    If res.Success Then
      ' A successful reply with no model is turned into a failure carrying a not-found message
      ' built from the ID.
      If res.Model Is Nothing Then
        res.ResultInformation = ""
        res.Success = False
        res.ErrorContext = New ErrorContext($"Room with ID {ID} not found", "", "")
        Return res.ToServerReplyContext()
      End If
      ItemModel = res.Model
      Await LoadLinkedTablesAsync()
      Await AfterGetItemAsync()
      ' An empty property name tells bindings that every property changed after the model swap.
      Me.RaisePropertyChanged("")
      ' Cleared last so that setters run during the load hooks do not leave a freshly loaded item
      ' dirty.
      [Modified] = False
    End If
    Return res.ToServerReplyContext()
  End Function

  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' Returns a new default reply context without loading anything.
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    ' Returns a new default reply context; GetItemAsync awaits this before running
    ' AfterGetItemAsync.
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' Each step runs only if the previous one succeeded; a failing reply is returned unchanged and
    ' Modified stays as it was.
    Dim res As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
    If res.Success Then
      res = Await (New DataProxy.RoomProxy(UseMaster)).UpdateRoomAsync(ItemModel)
      If res.Success Then
        res = Await AfterUpdateUserCodeAsync()
        If res.Success Then [Modified] = False
      End If
    End If
    Return res
  End Function

  Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
    ' There are no lookups to fetch, so this only marks them loaded and reports True.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function



End Class
