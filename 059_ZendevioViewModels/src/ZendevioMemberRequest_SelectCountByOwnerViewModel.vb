' Wraps one row of a member-request count result (group name, request count and group id) so a
' list can bind to it. Each getter reads from ItemModel, returns a placeholder in design mode, and
' returns Nothing when no model is set. Each setter writes through ChangePropertyValue, then marks
' the model, the item and, if attached, the parent collection as modified, and reports the
' previous value through PropertyModified. The _Label, _ToolTip and _Visible companions try user
' overrides first and fall back to defaults. The parent collection must exist before construction,
' because the constructor adds an attached item to its VmList.
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class ZendevioMemberRequest_SelectCountByOwnerViewModel
  Inherits ListItemBaseViewModel

#Region " Properties "

#Region " Base Properties "

  ''' <summary>
  ''' Casts the base ParentListCollection; DirectCast returns Nothing when no parent is set and
  ''' throws if the base holds another collection type.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As ZendevioMemberRequest_SelectCountByOwnerViewModelCollection
    Get
      Return DirectCast(ParentListCollection, ZendevioMemberRequest_SelectCountByOwnerViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Shares its storage with the base ItemModelBase, so assigning through either name replaces the
  ''' same model.
  ''' </summary>
  Public Shadows Property ItemModel As ZendevioMemberRequest_SelectCountByOwnerModel
    Get
      Return DirectCast(ItemModelBase, ZendevioMemberRequest_SelectCountByOwnerModel)
    End Get
    Set(ByVal value As ZendevioMemberRequest_SelectCountByOwnerModel)
      ItemModelBase = value
    End Set
  End Property

#End Region

#Region " Model Properties "

#Region " GroupName "

  <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)>
  Public Property GroupName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(GroupName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.GroupName
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored here, so GroupName cannot be cleared to Nothing through this setter,
      ' although an empty string is accepted.
      If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
      ' Captured before the change so that PropertyModified receives the old value.
      Dim OriginalValue = ItemModel.GroupName
      ' Only the change notification depends on ChangePropertyValue's result; the modified flags
      ' below are set even when the same value is assigned again.
      If ChangePropertyValue(Of String)(ItemModel.GroupName, value, "GroupName") Then RaisePropertyChanged("GroupName")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("GroupName", OriginalValue)
    End Set
  End Property

  Public ReadOnly Property GroupName_Label As String
    Get
      Dim Dsc As String = ""
      ' When no user label is defined, the language lookup is used with the key and the default
      ' text.
      If UserGetLabelDsc("GroupName", Dsc) = False Then Return ZendevioLanguage.GetLanguageString("GroupName", "Group Name")
      Return Dsc
    End Get
  End Property

  Public ReadOnly Property GroupName_Visible As Boolean
    Get
      ' The item is hidden for alwaysHide and any value not listed, and shown for alwaysShow;
      ' alwaysHideWhenNull hides only an empty value in list view.
      Select Case UserCodeCheckVisibility("GroupName")
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHideWhenNull
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List_View Then
            ' VB string equality treats Nothing as equal to "", so both a missing and an empty
            ' name hide the column here.
            If GroupName = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property GroupName_ToolTip As String
    Get
      Dim ToolTip = UserDefinedToolTip("GroupName")
      If ToolTip = "" Then ToolTip = "Enter GroupName"
      Return ToolTip
    End Get
  End Property

#End Region

#Region " RequestCount "

  <VSEditor("", "RequestCount")>
  Public Property RequestCount As Integer?
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      If ItemModel Is Nothing Then Return Nothing
      If ItemModel.RequestCount.HasValue Then
        Return ItemModel.RequestCount
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer?)
      ' Unlike GroupName, Nothing passes through, which is how RequestCount_IsChecked clears the
      ' count.
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue = ItemModel.RequestCount
      If ChangePropertyValue(Of Integer?)(ItemModel.RequestCount, value, "RequestCount") Then
        RaisePropertyChanged("RequestCount")
        ' Visibility depends on the count, so the bound visibility is told to re-evaluate too.
        RaisePropertyChanged("RequestCount_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("RequestCount", OriginalValue)
    End Set
  End Property

  Public ReadOnly Property RequestCount_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("RequestCount", Dsc) = False Then Return ZendevioLanguage.GetLanguageString("RequestCount", "Request Count")
      Return Dsc
    End Get
  End Property

  ''' <summary>
  ''' Checked means the count has a value. Unchecking clears the count through the setter, so it
  ''' also marks everything modified. Checking does not create a value, so the getter still reports
  ''' False until a count is assigned.
  ''' </summary>
  Public Property RequestCount_IsChecked As Boolean
    Get
      Return RequestCount.HasValue
    End Get
    Set(Value As Boolean)
      Dim Storage = RequestCount.HasValue
      If Value = False Then
        RequestCount = Nothing
      End If
      RaisePropertyChanged("RequestCount_IsChecked")
      RaisePropertyChanged("RequestCount_Visible")
      PropertyModified("RequestCount_IsChecked", Storage)
    End Set
  End Property

  Public ReadOnly Property RequestCount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestCount")
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHideWhenNull
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List_View Then
            ' With a Nothing count the nullable comparison yields Nothing, which If treats as not
            ' true. For example, Nothing stays visible, while 0 is hidden in list view.
            If RequestCount = 0 Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property RequestCount_ToolTip As String
    Get
      Dim ToolTip = UserDefinedToolTip("RequestCount")
      If ToolTip = "" Then ToolTip = "Enter RequestCount"
      Return ToolTip
    End Get
  End Property

#End Region

#Region " ZendevioGroup "

  <VSEditor("tblZendevioMemberRequest", "ZendevioGroup")>
  Public Property ZendevioGroup As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ZendevioGroup
    End Get
    Set(ByVal value As Guid)
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue = ItemModel.ZendevioGroup
      If ChangePropertyValue(Of Guid)(ItemModel.ZendevioGroup, value, "ZendevioGroup") Then RaisePropertyChanged("ZendevioGroup")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ZendevioGroup", OriginalValue)
    End Set
  End Property

  Public ReadOnly Property ZendevioGroup_Label As String
    Get
      Dim Dsc As String = ""
      If UserGetLabelDsc("ZendevioGroup", Dsc) = False Then Return ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
      Return Dsc
    End Get
  End Property

  Public ReadOnly Property ZendevioGroup_Visible As Boolean
    Get
      ' Follows the same rules as the other columns, except that alwaysHideWhenNull never hides
      ' this one, because the list-view branch below makes no check.
      Select Case UserCodeCheckVisibility("ZendevioGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.alwaysHideWhenNull
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List_View Then
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ZendevioGroup_ToolTip As String
    Get
      Dim ToolTip = UserDefinedToolTip("ZendevioGroup")
      If ToolTip = "" Then ToolTip = "Enter ZendevioGroup"
      Return ToolTip
    End Get
  End Property

#End Region

#End Region

  ''' <summary>
  ''' Forwards to the collection, giving Nothing for an item with no parent collection.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Outside design mode, Attach=True appends the item to the parent's VmList straight away.
  ''' Passing a Nothing parent with Attach=True would fail on that call. In design mode no parent is
  ''' stored and the item stays unattached.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ZendevioMemberRequest_SelectCountByOwnerViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()
    If Bootstrapper.IsDesignMode = False Then
      ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach = True Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' Set before InitialiseViewModel, so initialisation sees the item type description.
    ItemTypeDsc = "ZendevioMemberRequest_SelectCountByOwners"
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Builds a designer instance with a fresh empty collection and a blank model, so bindings have
  ''' an object to resolve against.
  ''' </summary>
  Public Overloads Shared ReadOnly Property ZendevioMemberRequest_SelectCountByOwnerViewModel_DesignMode As ZendevioMemberRequest_SelectCountByOwnerViewModel
    Get
      Dim ItemViewModel As New ZendevioMemberRequest_SelectCountByOwnerViewModel(New ZendevioMemberRequest_SelectCountByOwnerViewModelCollection, True)
      Dim ItemModel As New ZendevioMemberRequest_SelectCountByOwnerModel
      ItemViewModel.ItemModelBase = ItemModel
      Return ItemViewModel
    End Get
  End Property

#End Region

End Class
