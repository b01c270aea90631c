' Lists the group rows matched by a group-name search, and wraps each row in an item view model
' for binding. GetItemsAsync asks the group proxy for one page of matches and hands the reply to
' LoadListAsync. LoadListAsync rebuilds VmList, creating each item with Attach set so that its
' constructor appends it to the collection. Each item exposes the model's fields as bindable
' properties, each with label, visibility and tooltip companions. Setters write through to the
' model and flag the parent collection as modified while the item is attached. In design mode,
' getters return fixed values and items are not attached.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Holds the items for one search, and the parent view models that the items read back through
''' their forwarding properties.
''' </summary>
Public Class ZendevioGroup_SelectByGroupNameViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioGroup_SelectByGroupNameViewModel)

    ''' <summary>
    ''' Only runs the base constructor; unlike the other overloads it sets no parents and does not
    ''' call InitialiseViewModel, so the design-mode item factory can use it without wiring
    ''' anything.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For use with only a container: both updateable parents are cleared and the list is marked as
    ''' not a dependency before InitialiseViewModel runs, so initialisation sees these values
    ''' already set.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' When no separate ParentViewModel is passed, the updateable parent also serves as
    ''' ParentViewModel. For example, New(a, c) leaves ParentUpdateableViewModel and ParentViewModel
    ''' both set to a. IsDependancyViewModel is left at whatever the base sets.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Builds an attached item, so the item's constructor has already appended it to VmList before
    ''' the model is assigned here. Unlike LoadListAsync, it does not call InitialiseDataloadAsync
    ''' on the new item.
    ''' </summary>
    Public Function Add(ZendevioGroup_SelectByGroupNameModel As ZendevioGroup_SelectByGroupNameModel) As ZendevioGroup_SelectByGroupNameViewModel
        Dim NewItemViewModel As New ZendevioGroup_SelectByGroupNameViewModel(Me, True) With {
            .ItemModel = ZendevioGroup_SelectByGroupNameModel
        }
        Return NewItemViewModel
    End Function

    ''' <summary>
    ''' Intentionally does nothing for this read-only search list; an item changed elsewhere is not
    ''' re-read by ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Return
    End Sub

    ''' <summary>
    ''' Fetches one page of groups whose name matches Name, skipping Offset rows and taking up to
    ''' Take, from the source chosen by UseMaster. The list is loaded before the raw reply is
    ''' returned, so callers can check Success or paging details on a collection that is already
    ''' filled.
    ''' </summary>
    Public Async Function GetItemsAsync(Name As String, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioGroup_SelectByGroupNameModel))
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioGroup_SelectByGroupNameModel) = Await New Zendevio.DataProxy.ZendevioGroupProxy(UseMaster).SelectByGroupNameAsync(Name, Offset, Take)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Replaces the list only when the reply succeeded; on failure the previous items stay in
    ''' place. RefreshCollectionList still runs in both cases and selects the first element.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioGroup_SelectByGroupNameModel)) As Task
        If ServerReply.Success Then
            ' Clearing first matters because each new item adds itself to VmList in its
            ' constructor; without this, a second page would be appended to the first.
            VmList.Clear()
            For Each ModelItem In ServerReply.ModelList
                Dim ZendevioGroup_SelectByGroupNameViewModel As New ZendevioGroup_SelectByGroupNameViewModel(Me, True) With {
                    .ItemModel = ModelItem
                }
                ' Items are loaded one at a time in reply order, so a slow load delays every later
                ' row.
                Await ZendevioGroup_SelectByGroupNameViewModel.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SelectFirstElement)
    End Function
End Class

Partial Public Class ZendevioGroup_SelectByGroupNameViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base ParentListCollection back to this list type; it is Nothing when the item was
    ''' built in design mode, since the constructor then never sets it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ZendevioGroup_SelectByGroupNameViewModelCollection
        Get
            Return CType(ParentListCollection, ZendevioGroup_SelectByGroupNameViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; every field property below reads and writes through this, and
    ''' each treats a missing model as "no value".
    ''' </summary>
    Public Property ItemModel As ZendevioGroup_SelectByGroupNameModel
        Get
            Return CType(ItemModelBase, ZendevioGroup_SelectByGroupNameModel)
        End Get
        Set(value As ZendevioGroup_SelectByGroupNameModel)
            Me.ItemModelBase = value
        End Set
    End Property


#Region "Properties"

    <VSEditor("tblZendevioGroup", "GroupFunction")>
    Public Property GroupFunction As Integer
        Get
            ' In design mode the getter returns a fixed sample value and never touches ItemModel,
            ' so the designer needs no data.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no model, Nothing converts to Integer's default, so the getter yields 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.GroupFunction
        End Get
        Set(Value As Integer)
            ' Without a model the assignment is dropped silently. Otherwise, the model is marked
            ' modified, the item's Modified flag is set and PropertyModified is called even when
            ' ChangePropertyValue reports no change. Only PropertyChanged depends on its result.
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = ItemModel.GroupFunction
            If ChangePropertyValue(Of Integer)(ItemModel.GroupFunction, Value, "GroupFunction") Then RaisePropertyChanged("GroupFunction")
            ItemModel.MarkAsModified()
            ' Only an attached item pushes the dirty state up; a detached item changes itself and
            ' its model alone.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            MyBase.PropertyModified(Of Integer)("GroupFunction", OldValue)
        End Set
    End Property
    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins; otherwise the language lookup is used, with "Group
    ''' Function" as its fallback text.
    ''' </summary>
    Public ReadOnly Property GroupFunction_Label As String
        Get
            Dim ReturnDsc As String = ""
            If UserGetLabelDsc("GroupFunction", ReturnDsc) Then Return ReturnDsc
            Return ZendevioLanguage.GetLanguageString("GroupFunction", "Group Function")
        End Get
    End Property
    ''' <summary>
    ''' CollapseOnNull only hides the field in ViewMode, where the Integer is compared with Nothing,
    ''' meaning 0. A value of 0 hides it and 5 shows it; in any other view mode it stays visible. An
    ''' unrecognised visibility result hides the field.
    ''' </summary>
    Public ReadOnly Property GroupFunction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupFunction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CollapseOnNull
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If GroupFunction = Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Assigns the property name as its implicit return value; an empty user tooltip is replaced by
    ''' the default prompt.
    ''' </summary>
    Public ReadOnly Property GroupFunction_ToolTip As String
        Get
            GroupFunction_ToolTip = UserDefinedToolTip("GroupFunction")
            If GroupFunction_ToolTip = "" Then GroupFunction_ToolTip = "Enter GroupFunction"
        End Get
    End Property

    <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)>
    Public Property GroupName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GroupName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.GroupName
        End Get
        Set(Value As String)
            ' A Nothing value is ignored as well as a missing model, so the name can be set to ""
            ' but never back to Nothing through this setter.
            If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim OldValue As String = ItemModel.GroupName
            If ChangePropertyValue(Of String)(ItemModel.GroupName, Value, "GroupName") Then RaisePropertyChanged("GroupName")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            MyBase.PropertyModified(Of String)("GroupName", OldValue)
        End Set
    End Property
    Public ReadOnly Property GroupName_Label As String
        Get
            Dim ReturnDsc As String = ""
            If UserGetLabelDsc("GroupName", ReturnDsc) Then Return ReturnDsc
            Return ZendevioLanguage.GetLanguageString("GroupName", "Group Name")
        End Get
    End Property
    Public ReadOnly Property GroupName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CollapseOnNull
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In Visual Basic, comparing a string with "" is also true for
                            ' Nothing, so a missing name collapses in ViewMode just as an empty
                            ' one does.
                            If GroupName = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupName_ToolTip As String
        Get
            GroupName_ToolTip = UserDefinedToolTip("GroupName")
            If GroupName_ToolTip = "" Then GroupName_ToolTip = "Enter GroupName"
        End Get
    End Property

    <VSEditor("tblZendevioGroup", "GroupType")>
    Public Property GroupType As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.GroupType
        End Get
        Set(Value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Integer = ItemModel.GroupType
            If ChangePropertyValue(Of Integer)(ItemModel.GroupType, Value, "GroupType") Then RaisePropertyChanged("GroupType")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            MyBase.PropertyModified(Of Integer)("GroupType", OldValue)
        End Set
    End Property
    Public ReadOnly Property GroupType_Label As String
        Get
            Dim ReturnDsc As String = ""
            If UserGetLabelDsc("GroupType", ReturnDsc) Then Return ReturnDsc
            Return ZendevioLanguage.GetLanguageString("GroupType", "Group Type")
        End Get
    End Property
    Public ReadOnly Property GroupType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CollapseOnNull
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' As with GroupFunction, a GroupType of 0 counts as empty and is
                            ' collapsed in ViewMode.
                            If GroupType = Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GroupType_ToolTip As String
        Get
            GroupType_ToolTip = UserDefinedToolTip("GroupType")
            If GroupType_ToolTip = "" Then GroupType_ToolTip = "Enter GroupType"
        End Get
    End Property

    <VSEditor("tblZendevioGroup", "ParentZendevioGroup")>
    Public Property ParentZendevioGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing both when there is no model and when the model has no parent group,
            ' so callers can test one condition.
            If ItemModel Is Nothing OrElse ItemModel.ParentZendevioGroup Is Nothing Then Return Nothing
            Return ItemModel.ParentZendevioGroup
        End Get
        Set(Value As Guid?)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid? = ItemModel.ParentZendevioGroup
            ' The visibility notification goes out together with the value because
            ' ParentZendevioGroup_Visible depends on whether the value is Nothing.
            If ChangePropertyValue(Of Guid?)(ItemModel.ParentZendevioGroup, Value, "ParentZendevioGroup") Then
                RaisePropertyChanged("ParentZendevioGroup")
                RaisePropertyChanged("ParentZendevioGroup_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            MyBase.PropertyModified(Of Guid?)("ParentZendevioGroup", OldValue)
        End Set
    End Property
    Public ReadOnly Property ParentZendevioGroup_Label As String
        Get
            Dim ReturnDsc As String = ""
            If UserGetLabelDsc("ParentZendevioGroup", ReturnDsc) Then Return ReturnDsc
            Return ZendevioLanguage.GetLanguageString("ParentZendevioGroup", "Parent Zendevio Group")
        End Get
    End Property
    ''' <summary>
    ''' Presents the optional parent as a checkbox: it is checked exactly when a parent group is
    ''' set.
    ''' </summary>
    Public Property ParentZendevioGroup_IsChecked As Boolean
        Get
            Return ParentZendevioGroup IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ParentZendevioGroup IsNot Nothing
            ' Unchecking clears the parent through its setter, which also marks the model and
            ' collection modified. Checking leaves the value unchanged, so the box reads as
            ' unchecked again until a parent is chosen.
            If value = False Then
                ParentZendevioGroup = Nothing
            Else
            End If
            ' Both notifications and PropertyModified are issued on every assignment, even when
            ' the checked state does not change.
            RaisePropertyChanged("ParentZendevioGroup_IsChecked")
            RaisePropertyChanged("ParentZendevioGroup_Visible")
            MyBase.PropertyModified("ParentZendevioGroup_IsChecked", OldValue)
        End Set
    End Property
    Public ReadOnly Property ParentZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CollapseOnNull
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Unlike the Integer fields, this test is a true null check, so a
                            ' nullable parent collapses in ViewMode only when no parent is set.
                            If ParentZendevioGroup Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ParentZendevioGroup_ToolTip As String
        Get
            ParentZendevioGroup_ToolTip = UserDefinedToolTip("ParentZendevioGroup")
            If ParentZendevioGroup_ToolTip = "" Then ParentZendevioGroup_ToolTip = "Enter ParentZendevioGroup"
        End Get
    End Property

    <VSEditor("tblZendevioGroup", "ZendevioGroup")>
    Public Property ZendevioGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ZendevioGroup
        End Get
        Set(Value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue As Guid = ItemModel.ZendevioGroup
            If ChangePropertyValue(Of Guid)(ItemModel.ZendevioGroup, Value, "ZendevioGroup") Then RaisePropertyChanged("ZendevioGroup")
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            MyBase.PropertyModified(Of Guid)("ZendevioGroup", OldValue)
        End Set
    End Property
    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim ReturnDsc As String = ""
            If UserGetLabelDsc("ZendevioGroup", ReturnDsc) Then Return ReturnDsc
            Return ZendevioLanguage.GetLanguageString("ZendevioGroup", "Zendevio Group")
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CollapseOnNull
                    Select Case ViewMode
                        ' ZendevioGroup is a non-nullable Guid with no check in ViewMode, so
                        ' CollapseOnNull always leaves it visible.
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            ZendevioGroup_ToolTip = UserDefinedToolTip("ZendevioGroup")
            If ZendevioGroup_ToolTip = "" Then ZendevioGroup_ToolTip = "Enter ZendevioGroup"
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Forwards to the owning collection, so items never store their own parents; without a
    ''' collection, Nothing is returned.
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

    ''' <summary>
    ''' Outside design mode, the item links to its collection. If Attach is true, it also adds
    ''' itself to VmList, so callers must not add it again. In design mode neither happens, and
    ''' ParentCollection stays Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioGroup_SelectByGroupNameViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' The type description and InitialiseViewModel apply in both modes, after any attaching,
        ' so initialisation can already see the parent collection.
        Me.ItemTypeDsc = "ZendevioGroup_SelectByGroupNames"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Gives the designer an item backed by an empty new model. Because it is only meant for design
    ''' mode, the constructor skips attaching and the throwaway collection stays empty.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioGroup_SelectByGroupNameViewModel_DesignMode As ZendevioGroup_SelectByGroupNameViewModel
        Get
            Dim NewViewModel As New ZendevioGroup_SelectByGroupNameViewModel(New ZendevioGroup_SelectByGroupNameViewModelCollection, True)
            Dim NewItemModel As New ZendevioGroup_SelectByGroupNameModel()
            NewViewModel.ItemModelBase = NewItemModel
            Return NewViewModel
        End Get
    End Property

End Class
