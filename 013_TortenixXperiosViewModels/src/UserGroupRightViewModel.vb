' Wraps one user group right record for data binding. Each column property reads from the loaded
' ItemModel and falls back to the lookup view model when no full model is loaded. On write it
' updates the model, flags this item (and, when attached, its parent collection) as modified, and
' raises change notifications. Each column has _Label, _Visible and _ToolTip companions that ask
' user-code hooks first, then language strings or view-mode rules. GetItemAsync fetches through
' UserGroupRightProxy, and SaveDataAsync chains hooks, proxy update and a sync call. The user
' group lookup list comes from the parent collection when there is one, otherwise from this item's
' own LoadLookupsAsync.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class UserGroupRightViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Model Fields"
    ''' <summary>
    ''' Holds the user group lookup list only for an item with no parent collection; the UserGroupLK
    ''' getter ignores this field whenever a collection is present.
    ''' </summary>
    Private m_UserGroupLK As List(Of LKUserGroupViewModel)
#End Region
#Region "Complex Properties"

    Private m_UserGroup_UserGroupLK As LKUserGroupViewModel

#End Region

    ''' <summary>
    ''' Narrows the base ParentListCollection to this item's collection type; DirectCast passes
    ''' Nothing through but throws if the base holds a different collection type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As UserGroupRightViewModelCollection
        Get
            Return DirectCast(ParentListCollection, UserGroupRightViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase; Nothing means only lookup data is available, which switches
    ''' every column getter to the LKUserGroupRightViewModel branch and makes every column setter do
    ''' nothing.
    ''' </summary>
    Public Overloads Property ItemModel As UserGroupRightModel
        Get
            Return DirectCast(Me.ItemModelBase, UserGroupRightModel)
        End Get
        Set(value As UserGroupRightModel)
            MyBase.ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' All column properties share one read order: a design-mode placeholder first, then the full
    ''' model, then the lookup view model's value by field name, then a default when neither exists.
    ''' </summary>
    <VSEditor("tblUserGroupRight", "ExecuteAccess")>
    Public Property ExecuteAccess() As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then Return False
            If ItemModel Is Nothing = False Then
                Return ItemModel.ExecuteAccess
            ElseIf LKUserGroupRightViewModel IsNot Nothing Then
                Return LKUserGroupRightViewModel.GetValue(Of Boolean)("ExecuteAccess")
            Else
                Return False
            End If

        End Get
        Set(value As Boolean)
            ' Writes go only to a loaded ItemModel; with only lookup data the assignment is
            ' dropped without error.
            If ItemModel Is Nothing = False Then
                ' Captured before the change so PropertyModified receives the previous value, not
                ' the new one.
                Dim oldValue As Boolean = ItemModel.ExecuteAccess
                ' The change notification fires only when ChangePropertyValue returns True, but
                ' the modified flags below are set on every assignment.
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.ExecuteAccess, value, NameOf(ExecuteAccess)) = True Then RaisePropertyChanged(NameOf(ExecuteAccess))
                ItemModel.MarkAsModified()
                ' Only attached items propagate the dirty flag to the collection, so a detached
                ' copy can be edited without marking the list.
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(ExecuteAccess), oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ExecuteAccess_Label() As String
        Get
            Dim s As String = ""
            ' UserGetLabelDsc lets user code supply the label through s; when it returns False the
            ' language table is asked, with the English text as default.
            If UserGetLabelDsc(NameOf(ExecuteAccess), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(ExecuteAccess), "Execute Access")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ExecuteAccess_Visible() As Boolean
        Get
            ' Hide and Show from the user-code hook win outright; Notspecified defers to the view
            ' mode, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(ExecuteAccess))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view mode is singled out here, so an unspecified hook always means
                    ' visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExecuteAccess_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ExecuteAccess))
            ' VB string equality treats Nothing as equal to "", so a missing or empty user tooltip
            ' both fall back to the resource keyed by the property name plus _ToolTip.
            If s = "" Then s = XperiosLanguage.GetLanguageString(NameOf(ExecuteAccess) & "_ToolTip", "Enter Execute Access")
            Return s
        End Get
    End Property

    <VSEditor("tblUserGroupRight", "FunctionKey", MaxLength:=50)>
    Public Property FunctionKey() As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(FunctionKey Value)"
            If ItemModel Is Nothing = False Then
                Return ItemModel.FunctionKey
            ElseIf LKUserGroupRightViewModel IsNot Nothing Then
                Return LKUserGroupRightViewModel.GetValue(Of String)("FunctionKey")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so FunctionKey cannot be cleared to
            ' Nothing through this setter; an empty string still goes through.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing = False Then
                Dim oldValue As String = ItemModel.FunctionKey
                If Me.ChangePropertyValue(Of String)(ItemModel.FunctionKey, value, NameOf(FunctionKey)) = True Then RaisePropertyChanged(NameOf(FunctionKey))
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(FunctionKey), oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property FunctionKey_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(FunctionKey), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(FunctionKey), "Function Key")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property FunctionKey_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FunctionKey))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' On a Create view the key stays hidden until it has text; for example
                            ' FunctionKey Nothing or "" gives False, and "ABC" gives True.
                            If FunctionKey = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FunctionKey_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(FunctionKey))
            If s = "" Then s = XperiosLanguage.GetLanguageString(NameOf(FunctionKey) & "_ToolTip", "Enter Function Key")
            Return s
        End Get
    End Property

    <VSEditor("tblUserGroupRight", "ReadAccess")>
    Public Property ReadAccess() As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then Return False
            If ItemModel Is Nothing = False Then
                Return ItemModel.ReadAccess
            ElseIf LKUserGroupRightViewModel IsNot Nothing Then
                Return LKUserGroupRightViewModel.GetValue(Of Boolean)("ReadAccess")
            Else
                Return False
            End If

        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim oldValue As Boolean = ItemModel.ReadAccess
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.ReadAccess, value, NameOf(ReadAccess)) = True Then RaisePropertyChanged(NameOf(ReadAccess))
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(ReadAccess), oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ReadAccess_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(ReadAccess), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(ReadAccess), "Read Access")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ReadAccess_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReadAccess))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReadAccess_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(ReadAccess))
            If s = "" Then s = XperiosLanguage.GetLanguageString(NameOf(ReadAccess) & "_ToolTip", "Enter Read Access")
            Return s
        End Get
    End Property

    <VSEditor("tblUserGroupRight", "UserGroup")>
    Public Property UserGroup() As Guid
        Get
            If Bootstrapper.IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then
                Return ItemModel.UserGroup
            ElseIf LKUserGroupRightViewModel IsNot Nothing Then
                ' Read by the column name "UserGroup" from the lookup data when no full model is
                ' loaded.
                Return LKUserGroupRightViewModel.GetValue(Of Guid)("UserGroup")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                Dim oldValue As Guid = ItemModel.UserGroup
                ' Both UserGroup and UserGroup_UserGroupLK are announced so bindings on the linked
                ' group, and the description read through it, refresh together.
                If Me.ChangePropertyValue(Of Guid)(ItemModel.UserGroup, value, NameOf(UserGroup)) = True Then
                    RaisePropertyChanged(NameOf(UserGroup))
                    RaisePropertyChanged(NameOf(UserGroup_UserGroupLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(UserGroup), oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property UserGroup_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(UserGroup), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(UserGroup), "User Group")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property UserGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserGroup_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(UserGroup))
            If s = "" Then s = XperiosLanguage.GetLanguageString(NameOf(UserGroup) & "_ToolTip", "Enter User Group")
            Return s
        End Get
    End Property

    <VSEditor("tblUserGroupRight", "UserGroupRight")>
    Public Property UserGroupRight() As Guid
        Get
            If Bootstrapper.IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then
                Return ItemModel.UserGroupRight
            ElseIf LKUserGroupRightViewModel IsNot Nothing Then
                ' The key is read from the lookup's "ID" field, not a "UserGroupRight" field, so
                ' EnsureItemLoadedAsync can fetch a full record by the lookup's ID.
                Return LKUserGroupRightViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                Dim oldValue As Guid = ItemModel.UserGroupRight
                If Me.ChangePropertyValue(Of Guid)(ItemModel.UserGroupRight, value, NameOf(UserGroupRight)) = True Then RaisePropertyChanged(NameOf(UserGroupRight))
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(UserGroupRight), oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property UserGroupRight_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(UserGroupRight), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(UserGroupRight), "User Group Right")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property UserGroupRight_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserGroupRight))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserGroupRight_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(UserGroupRight))
            If s = "" Then s = XperiosLanguage.GetLanguageString(NameOf(UserGroupRight) & "_ToolTip", "Enter User Group Right")
            Return s
        End Get
    End Property

    <VSEditor("tblUserGroupRight", "WriteAccess")>
    Public Property WriteAccess() As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then Return False
            If ItemModel Is Nothing = False Then
                Return ItemModel.WriteAccess
            ElseIf LKUserGroupRightViewModel IsNot Nothing Then
                Return LKUserGroupRightViewModel.GetValue(Of Boolean)("WriteAccess")
            Else
                Return False
            End If

        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim oldValue As Boolean = ItemModel.WriteAccess
                If Me.ChangePropertyValue(Of Boolean)(ItemModel.WriteAccess, value, NameOf(WriteAccess)) = True Then RaisePropertyChanged(NameOf(WriteAccess))
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(WriteAccess), oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property WriteAccess_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(WriteAccess), s) = False Then
                s = XperiosLanguage.GetLanguageString(NameOf(WriteAccess), "Write Access")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property WriteAccess_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(WriteAccess))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property WriteAccess_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip(NameOf(WriteAccess))
            If s = "" Then s = XperiosLanguage.GetLanguageString(NameOf(WriteAccess) & "_ToolTip", "Enter Write Access")
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base LKViewModel; it is the fallback source for every column getter when
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKUserGroupRightViewModel As LKUserGroupRightViewModel
        Get
            Return DirectCast(Me.LKViewModel, LKUserGroupRightViewModel)
        End Get
    End Property
    ''' <summary>
    ''' A detached item has no root; otherwise the root is whatever the parent collection reports.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' ParentCollection may be Nothing only when Attach is False, because attaching adds this item
    ''' to the collection's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As UserGroupRightViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection, so a standalone item gets no parent
        ' view model.
        Me.ParentViewModel = If(ParentCollection IsNot Nothing, ParentCollection.ParentViewModel, Nothing)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' The item is registered in the list before InitialiseViewModel runs, so initialisation
        ' already sees it as a member of the collection.
        If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        ' Label identifying the record type for this item.
        Me.ItemTypeDsc = "UserGroupRights"
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Replaces LKViewModel with an empty lookup model, so lookup-backed getters read from that
    ''' blank model rather than a missing one.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As LKUserGroupRightViewModel = Nothing
        'Create en empty LKUserGroupRightViewModel
        vm = New LKUserGroupRightViewModel() With {.LKUserGroupRightModel = New LKUserGroupRightModel}
        Me.LKViewModel = vm
    End Sub

    ''' <summary>
    ''' Items in a collection share the collection's list, so LoadLookupsAsync on one standalone
    ''' item does not affect items in a list.
    ''' </summary>
    Public Property UserGroupLK As List(Of LKUserGroupViewModel)
        Get
            If ParentCollection Is Nothing = False Then
                Return ParentCollection.UserGroupLK
            Else
                Return m_UserGroupLK
            End If
        End Get
        Set(value As List(Of LKUserGroupViewModel))
            ' The setter writes only the private field; the UserGroup notification lets a bound
            ' selector pick up the new list. Passing "" as the property name leaves the change
            ' reporting to that explicit UserGroup notification.
            If Me.ChangePropertyValue(Of List(Of LKUserGroupViewModel))(m_UserGroupLK, value, "") Then
                RaisePropertyChanged(NameOf(UserGroup))
            End If
        End Set
    End Property


    Public ReadOnly Property AvailableUserGroupLK As List(Of LKUserGroupViewModel)
        Get
            ' A list from GetAvailableLK takes precedence and is copied with ToList; only when it
            ' returns Nothing is the full UserGroupLK list filtered for the UserGroup property.
            Dim l = GetAvailableLK(Of LKUserGroupViewModel)()
            If l IsNot Nothing Then Return l.ToList
            If UserGroupLK IsNot Nothing Then Return FilterLookup(Of LKUserGroupViewModel)(NameOf(Me.UserGroup), UserGroupLK)
            ' Nothing when neither source has data, for example a standalone item before
            ' LoadLookupsAsync has run.
            Return Nothing
        End Get
    End Property


    <VSEditor("tblUserGroup", "UserGroupDsc", MaxLength:=50)>
    Public ReadOnly Property UserGroup_UserGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(UserGroupDsc Value)"
            ' The description comes from the linked lookup entry, not from ItemModel, so it is
            ' Nothing until that entry resolves.
            Dim vm As LKUserGroupViewModel = UserGroup_UserGroupLK
            If vm Is Nothing Then Return Nothing
            Return vm.UserGroupDsc
        End Get
    End Property


    Public ReadOnly Property UserGroup_UserGroupDsc_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc(NameOf(UserGroup_UserGroupDsc), s) = False Then
                ' The fallback language key is the bare column name "UserGroupDsc", not the
                ' prefixed property name passed to the user hook.
                s = XperiosLanguage.GetLanguageString("UserGroupDsc", "User Group")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property UserGroup_UserGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserGroup_UserGroupDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' On a Create view the description is hidden while no group is linked,
                            ' because a Nothing description compares equal to "".
                            If UserGroup_UserGroupDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property UserGroup_Archive_Label() As String
        Get
            Dim s As String = ""
            ' Uses a literal key because there is no UserGroup_Archive value property to take a
            ' NameOf from.
            If UserGetLabelDsc("UserGroup_Archive", s) = False Then
                s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property UserGroup_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroup_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "Data Operations"

    ''' <summary>
    ''' Fetches only when no full model is loaded yet; the key used is UserGroupRight, which then
    ''' comes from the lookup view model.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then Return New ServerReplyContext()
        Return Await GetItemAsync(0)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads the current record by its own key, which is read from ItemModel when loaded or
        ' from the lookup's ID otherwise.
        Return Await GetItemAsync(UserGroupRight, IncludeDependantsMask)
    End Function
    ''' <summary>Retrieves the requested record, and populates all controls.</summary>
    ''' <param name="ID">Primary Key Field.</param>
    ''' <param name="IncludeDependantsMask">Can be used to specify what branches to the model are loaded.</param>
    ''' <returns>ServerReplyContext</returns>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored before the update check so later steps of the load see the requested branches.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no reload is needed, the proxy is not called and a
        ' fresh reply is returned.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext()
        End If
        ' A standalone item loads its own lookups first; items in a collection share the
        ' collection's lists instead.
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Dim RC As ServerReplyContext

        BeforeGetItem()
        Dim proxy As New UserGroupRightProxy(Me.UseMaster, False)
        ' UseMaster is passed through to choose the proxy's data source; the second argument is
        ' False here and in SaveDataAsync.
        Dim m As ServerModelReplyContext(Of UserGroupRightModel) = Await proxy.GetUserGroupRightModelAsync(ID)
        If m.Success Then
            ' A successful call with no model is turned into a failed reply carrying a not-found
            ' message, for example when the ID does not exist.
            If m.Model Is Nothing Then
                m.ResultInformation = ""
                m.Success = False
                m.ErrorContext = New ErrorContext($"UserGroupRight with ID {ID} not found", "", "")
                Return m.ToServerReplyContext()
            Else
                ' The model is assigned before linked tables and AfterGetItemAsync run, so both
                ' see the new record; their results in RC are not returned.
                Me.ItemModel = m.Model
                RC = Await LoadLinkedTablesAsync()
                RC = Await AfterGetItemAsync()
                ' Cleared last so the flags raised while loading do not leave a freshly loaded
                ' record marked as changed.
                Me.Modified = False
            End If
        End If
        ' On proxy failure nothing is assigned and the proxy's own reply is passed back unchanged.
        Return m.ToServerReplyContext()
    End Function
    ''' <summary>Retrieves the Linked Tables of this record.</summary>
    ''' <returns>ServerReplyContext</returns>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This record type has no linked tables, so an empty reply is returned without any server
        ' call.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function
    ''' <summary>Loads any Linked Tables and assigns them to the ViewModel.</summary>
    ''' <returns>ServerReplyContext</returns>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Steps run in order and stop at the first failed reply, so a failed hook or update leaves
    ''' Modified set and skips the sync call.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext
        RC = Await BeforeUpdateUserCodeAsync()
        If RC.Success = False Then Return RC
        Dim proxy As New UserGroupRightProxy(Me.UseMaster, False)
        RC = Await proxy.UpdateUserGroupRightModelAsync(Me.ItemModel)
        If RC.Success = False Then Return RC
        RC = Await AfterUpdateUserCodeAsync()
        If RC.Success = False Then Return RC
        ' Cleared only after the server update and the after-update hook both succeeded.
        Modified = False
        ' The sync call's outcome is not checked; the caller receives the after-update hook's
        ' reply.
        Await UpdateLKDataAsync(proxy)
        Return RC
    End Function
    ''' <summary>
    ''' Requires ItemModel to be loaded, since its added/modified and deleted flags choose the
    ''' action; a record with neither flag is not synced.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(UserGroupRightProxy As UserGroupRightProxy) As Task
        If ItemModel.WasAddedOrModified = True Then
            ' Built from the view model's own column properties, which read from ItemModel here,
            ' so the sync copy matches the saved values.
            Dim NewLK As New UserGroupRightModel With {
                .UserGroupRight = UserGroupRight,
                .UserGroup = UserGroup,
                .FunctionKey = FunctionKey,
                .ReadAccess = ReadAccess,
                .WriteAccess = WriteAccess,
                .ExecuteAccess = ExecuteAccess
            }
            Await UserGroupRightProxy.UpdateUserGroupRightToSyncAsync(True, NewLK)
        ElseIf ItemModel.WasDeleted = True Then
            ' Deletion sends only the key, not a copy of the record.
            Await UserGroupRightProxy.DeleteUserGroupRightToSyncAsync(True, UserGroupRight)
        End If
    End Function
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The flag is set before the await so a second call made while the first is still loading
        ' does not start another fetch.
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True
            ' The empty string is passed as the lookup argument. ConfigureAwait(False) means the
            ' code after the await may run off the calling synchronization context, including the
            ' change notifications below.
            Dim rc As ServerLKModelListReplyContext(Of LKUserGroupModel) = Await New UserGroupProxy(Me.UseMaster, False).UserGroupLookupAsync("").ConfigureAwait(False)
            Dim l As New List(Of LKUserGroupViewModel)
            If rc.Success Then
                For Each m As LKUserGroupModel In rc.ModelList
                    l.Add(New LKUserGroupViewModel With {.LKUserGroupModel = m})
                Next
                ' Assigned through the property so bound selectors are told UserGroup changed;
                ' failure still yields an empty list rather than Nothing, so AvailableUserGroupLK
                ' can filter it.
                Me.UserGroupLK = l
            Else
                Me.UserGroupLK = New List(Of LKUserGroupViewModel)
            End If
            ' Announces the filtered list and the display name so bindings re-read them now that
            ' lookup data exists.
            Me.RaisePropertyChanged(NameOf(AvailableUserGroupLK))
            Me.RaisePropertyChanged("UserGroup_DisplayName")
        End If
        ' Runs on every call, including when lookups were already loaded, and the function always
        ' reports True.
        Await Me.LoadLookupsCompletedAsync()
        Return True
    End Function
#End Region
End Class
