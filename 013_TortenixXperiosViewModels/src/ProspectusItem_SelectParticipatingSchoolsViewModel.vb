' Runs a participating-schools search through the prospectus-item data proxy and wraps each
' returned model in an item view model. Each item exposes the row's contact ID, contact name,
' prospectus count and town, and each field has label, visibility and tooltip companions. An item
' constructed with Attach True adds itself to the collection's VmList, so loading the list only
' has to construct items. Setters write into the shared model, mark it and the item modified, and
' flag the parent collection when the item is attached. Parent view model references are stored on
' the collection, and items reach them through ParentCollection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ProspectusItem_SelectParticipatingSchoolsViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ProspectusItem_SelectParticipatingSchoolsViewModel)

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Container-only construction explicitly clears both parent references and marks the collection
  ''' as not a dependency view model, all before InitialiseViewModel and DefineMenuToolBar run.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so ParentViewModel
  ''' is Nothing only if both arguments are. IsDependancyViewModel is not assigned on this path.
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Function Add(ByVal ProspectusItem_SelectParticipatingSchoolsModel As Models.ProspectusItem_SelectParticipatingSchoolsModel) As ProspectusItem_SelectParticipatingSchoolsViewModel
    ' The item constructor, called with Attach True, already adds the item to VmList, so the
    ' returned item is in the list. ItemModel is assigned only after the constructor's
    ' InitialiseViewModel has run.
    Return New ProspectusItem_SelectParticipatingSchoolsViewModel(Me, True) With {.ItemModel = ProspectusItem_SelectParticipatingSchoolsModel}
  End Function

#Disable Warning IDE0060 ' Remove unused parameter
  Public Async Function GetItemsAsync(ByVal LikeTown As String, LikeName As String, ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Models.ProspectusItem_SelectParticipatingSchoolsModel))
#Enable Warning IDE0060 ' Remove unused parameter
    ' The reply is returned unchanged after loading, so callers can inspect Success and the model
    ' list themselves.
    Dim ServerReply = Await New Tortenix.Xperios.DataProxy.ProspectusItemProxy(UseMaster, False).SelectParticipatingSchoolsAsync(LikeTown, LikeName, ServiceType)
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.ProspectusItem_SelectParticipatingSchoolsModel)) As Task
    ' On a failed reply the existing items are kept, but the list is still refreshed below.
    If ServerReply.Success Then
      ' The list is cleared before repopulating so a repeated search replaces earlier results
      ' instead of appending to them.
      VmList.Clear()

      For Each xItem In ServerReply.ModelList
        ' No explicit Add is needed because the attaching constructor puts the item into VmList.
        ' Each item's data load is awaited in turn, so items finish loading in reply order.
        Dim ItemVM As New ProspectusItem_SelectParticipatingSchoolsViewModel(Me, True) With {.ItemModel = xItem}
        Await ItemVM.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    ' Runs whether or not the call succeeded and moves the current record to the first entry.
    RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
  End Function
End Class
Public Class ProspectusItem_SelectParticipatingSchoolsViewModel
  Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel
  ''' <summary>
  ''' Resolves to Nothing for design-mode items, because their constructor never assigns
  ''' ParentListCollection.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As ProspectusItem_SelectParticipatingSchoolsViewModelCollection
    Get
      Return CType(ParentListCollection, ProspectusItem_SelectParticipatingSchoolsViewModelCollection)
    End Get
  End Property
  Public Property ItemModel() As Models.ProspectusItem_SelectParticipatingSchoolsModel
    Get
      Return CType(ItemModelBase, Models.ProspectusItem_SelectParticipatingSchoolsModel)
    End Get
    Set(value As Models.ProspectusItem_SelectParticipatingSchoolsModel)
      ItemModelBase = value
    End Set
  End Property


#Region "Field Properties"
  <VSEditor("", "ContactID")> Public Property [ContactID]() As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returning Nothing from a Guid property yields the type's default value when no model is
      ' attached.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ContactID
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue so that PropertyModified receives
        ' the prior value. MarkAsModified and the Modified flags are set even when
        ' ChangePropertyValue reports no change.
        Dim OldValue As Guid = ItemModel.ContactID
        If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then RaisePropertyChanged("ContactID")
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True : PropertyModified(Of Guid)("ContactID", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property [ContactID_Label]() As String
    Get
      Dim R As String = ""
      ' A user-defined label takes precedence. Otherwise the language lookup supplies the text,
      ' with "Contact ID" as its default.
      If UserGetLabelDsc("ContactID", R) = False Then R = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
      Return R
    End Get
  End Property
  Public ReadOnly Property [ContactID_Visible]() As Boolean
    Get
      ' NoOverride hides the field and YesOverride shows it. CheckValue applies the field's own
      ' rule, and any other result hides the field.
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesOverride : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          ' For ContactID the Edit-mode branch has no condition, so CheckValue shows the field in
          ' every view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property [ContactID_ToolTip]() As String
    Get
      ' Falls back to the fixed prompt only when the user-defined tooltip is an empty string.
      Dim R As String = UserDefinedToolTip("ContactID")
      If R = "" Then R = "Enter ContactID"
      Return R
    End Get
  End Property


  <VSEditor("", "ContactName", MaxLength:= 100)> Public Property [ContactName]() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ContactName
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored and leaves the model untouched. An empty string is still
      ' accepted and stored.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.ContactName
        If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then RaisePropertyChanged("ContactName")
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True : PropertyModified(Of String)("ContactName", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property [ContactName_Label]() As String
    Get
      Dim R As String = ""
      If UserGetLabelDsc("ContactName", R) = False Then R = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      Return R
    End Get
  End Property
  Public ReadOnly Property [ContactName_Visible]() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesOverride : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            ' In Edit mode a blank name hides the field. Under VB string comparison a Nothing
            ' value also equals "", so a row with no name is hidden too. Outside Edit mode the
            ' field is shown.
            If Me.ContactName = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property [ContactName_ToolTip]() As String
    Get
      Dim R As String = UserDefinedToolTip("ContactName")
      If R = "" Then R = "Enter ContactName"
      Return R
    End Get
  End Property


  <VSEditor("", "ProspectusCount")> Public Property [ProspectusCount]() As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      ' Returning Nothing from an Integer property yields 0.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ProspectusCount
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim OldValue As Integer = ItemModel.ProspectusCount
        If ChangePropertyValue(ItemModel.ProspectusCount, value, "ProspectusCount") Then RaisePropertyChanged("ProspectusCount")
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True : PropertyModified(Of Integer)("ProspectusCount", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property [ProspectusCount_Label]() As String
    Get
      Dim R As String = ""
      If UserGetLabelDsc("ProspectusCount", R) = False Then R = XperiosLanguage.GetLanguageString("ProspectusCount", "Prospectus Count")
      Return R
    End Get
  End Property
  Public ReadOnly Property [ProspectusCount_Visible]() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ProspectusCount")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesOverride : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            ' In Edit mode a count of 0 hides the field, while a count of 3 shows it. Outside Edit
            ' mode it is always shown.
            If Me.ProspectusCount = 0 Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property [ProspectusCount_ToolTip]() As String
    Get
      Dim R As String = UserDefinedToolTip("ProspectusCount")
      If R = "" Then R = "Enter ProspectusCount"
      Return R
    End Get
  End Property


  <VSEditor("", "Town", MaxLength:= 50)> Public Property [Town]() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Town Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.Town
    End Get
    Set(value As String)
      ' As with ContactName, Nothing is ignored and an empty string is stored.
      If value Is Nothing Then Return
      If ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.Town
        If ChangePropertyValue(ItemModel.Town, value, "Town") Then RaisePropertyChanged("Town")
        ItemModel.MarkAsModified()
        If Attached = True Then ParentCollection.Modified = True
        Modified = True : PropertyModified(Of String)("Town", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property [Town_Label]() As String
    Get
      Dim R As String = ""
      If UserGetLabelDsc("Town", R) = False Then R = XperiosLanguage.GetLanguageString("Town", "Town")
      Return R
    End Get
  End Property
  Public ReadOnly Property [Town_Visible]() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.YesOverride : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            ' A blank or Nothing town hides the field in Edit mode only.
            If Me.Town = "" Then Return False
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property [Town_ToolTip]() As String
    Get
      Dim R As String = UserDefinedToolTip("Town")
      If R = "" Then R = "Enter Town"
      Return R
    End Get
  End Property


#End Region

  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      ' Returns Nothing for items with no collection, such as design-mode items, instead of
      ' throwing.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  Public Sub New(ByVal ParentCollection As ProspectusItem_SelectParticipatingSchoolsViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()
    ' In design mode the item is neither linked nor attached, but ItemTypeDsc, InitialiseViewModel
    ' and DefineMenuToolBar still run.
    If Not Bootstrapper.IsDesignMode Then
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach = True Then Me.ParentCollection.VmList.Add(Me)
    End If
    ItemTypeDsc = "ProspectusItem_SelectParticipatingSchoolss"
    Call InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Shared ReadOnly Property ProspectusItem_SelectParticipatingSchoolsViewModel_DesignMode() As ProspectusItem_SelectParticipatingSchoolsViewModel
    Get
      ' The design-time collection stays empty because the constructor skips attaching in design
      ' mode. The model is assigned through ItemModelBase, bypassing the field setters, so no
      ' modified flags are raised.
      Dim DesignVM As New ProspectusItem_SelectParticipatingSchoolsViewModel(New ProspectusItem_SelectParticipatingSchoolsViewModelCollection(), True)
      Dim DesignModel As New Models.ProspectusItem_SelectParticipatingSchoolsModel()
      DesignVM.ItemModelBase = DesignModel
      Return DesignVM
    End Get
  End Property

End Class
