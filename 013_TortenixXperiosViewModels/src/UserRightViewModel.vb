' Wraps a single user-right record for UI binding, exposing its model, a user-group lookup list,
' and labels and visibility flags for the user-group fields. GetItemAsync loads lookups when the
' item is standalone, fetches the model through UserRightProxy and runs the before and after
' hooks. SaveDataAsync runs user-code hooks around the proxy update, then pushes sync data through
' UpdateLKDataAsync. When a parent collection is present, the lookup list and root view model are
' read from that collection rather than from this instance.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class UserRightViewModel
    Inherits ListModifyItemBaseViewModel

    Public ReadOnly Property ParentCollection As UserRightViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As UserRightModel
        Get
            Return ItemModelBase
        End Get
        Set(value As UserRightModel)
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property LKUserRightViewModel As LKUserRightViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
' Sets the root viewmodel to the Db if parent collection is defined
If ParentCollection Is Nothing Then Return Nothing
Return ParentCollection.RootViewModel
        End Get
    End Property


''' <summary>
''' Every field is assigned before InitialiseViewModel runs, so initialisation sees the final
''' parent, model and lookup. Attach must be False when ParentCollection is Nothing, because the
''' Attach branch dereferences the collection to add this item to its VmList.
''' </summary>
Public Sub New(ParentCollection As UserRightViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

Me.ParentListCollection = ParentCollection
ParentViewModel = If(ParentCollection IsNot Nothing, ParentCollection.ParentViewModel, Nothing)
Me.ItemModelBase = ItemModel
Me.LKViewModel = LKViewModel
Attached = Attach
Me.ComplexViewModel = ComplexViewModel
If Attach Then Me.ParentCollection.VmList.Add(Me)
ItemTypeDsc = "UserRights"
InitialiseViewModel()
End Sub

Protected Overrides Sub InitLookupViewModel()
' Creates a lookup view model around an empty LKUserRightModel.
Dim LKVmodel As New LKUserRightViewModel()
LKVmodel.LKUserRightModel = New LKUserRightModel
LKViewModel = LKVmodel
End Sub

Private m_UserGroupLK As List(Of LKUserGroupViewModel)
Private m_UserGroup_UserGroupLK As LKUserGroupViewModel
''' <summary>
''' The getter reads the parent collection's list when there is one, but the setter always writes
''' the local field. A value set on an attached item is therefore not what the getter returns.
''' "UserGroup" change notification is raised only when ChangePropertyValue reports a change.
''' </summary>
Public Property UserGroupLK As List(Of LKUserGroupViewModel)
Get
If ParentCollection IsNot Nothing Then
	Return ParentCollection.UserGroupLK
Else
	Return m_UserGroupLK
End If
End Get
Set(value As List(Of LKUserGroupViewModel))
If ChangePropertyValue(m_UserGroupLK, value) Then
	RaisePropertyChanged("UserGroup")
End If
End Set
End Property
    Public ReadOnly Property AvailableUserGroupLK As List(Of LKUserGroupViewModel)
        Get
            ' A filtered list from GetAvailableLK takes precedence. Otherwise the full list is
            ' filtered for the UserGroup property. The result is Nothing when no lookups are
            ' loaded.
            Dim FiteredModels = GetAvailableLK(Of LKUserGroupViewModel)()
            If FiteredModels IsNot Nothing Then
                Return FiteredModels.ToList
            End If

            If UserGroupLK IsNot Nothing Then
                Return FilterLookup(Of LKUserGroupViewModel)(NameOf(UserGroup), UserGroupLK)
            End If
            Return Nothing
        End Get
    End Property
<VSEditor("tblUserGroup", "UserGroupDsc", MaxLength:=50)>
    Public ReadOnly Property UserGroup_UserGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(UserGroupDsc Value)"
            Else
                ' The null-conditional returns Nothing when no user-group lookup is set.
                Return UserGroup_UserGroupLK?.UserGroupDsc
            End If
        End Get
    End Property
Public ReadOnly Property UserGroup_UserGroupDsc_Label As String
Get
Dim Result As String = ""
' A user-supplied label wins; otherwise the language string is used, falling back to "User Group".
If UserGetLabelDsc("UserGroup_UserGroupDsc", Result) = False Then
	Result = XperiosLanguage.GetLanguageString("UserGroupDsc", "User Group")
End If
Return Result
End Get
End Property
Public ReadOnly Property UserGroup_UserGroupDsc_Visible As Boolean
Get
' An explicit Hide or Show result wins. If neither is specified, the field shows unless the view
' is in EditItem mode with an empty description. In VB, Nothing = "" is True, so a missing lookup
' also hides it in that mode.
Select Case UserCodeCheckVisibility("UserGroup_UserGroupDsc")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return False
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return True
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Default, Not Specified
		Select Case ViewMode
			Case TortenixCoreEnums.ViewModeEnum.EditItem
				If UserGroup_UserGroupDsc = "" Then Return False
		End Select
		Return True
	Case Else
		Return False
End Select
End Get
End Property

Public ReadOnly Property UserGroup_Archive_Label As String
Get
Dim Result As String = ""
If UserGetLabelDsc("UserGroup_Archive", Result) = False Then
	Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
End If
Return Result
End Get
End Property
Public ReadOnly Property UserGroup_Archive_Visible As Boolean
Get
' Unlike the description field, the archive field is shown whenever user code does not specify
' otherwise, regardless of view mode.
Select Case UserCodeCheckVisibility("UserGroup_Archive")
	Case TortenixCoreEnums.CheckVisibilityEnum.Hide
		Return False
	Case TortenixCoreEnums.CheckVisibilityEnum.Show
		Return True
	Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
		' Default, Not Specified
		Dim CurrentViewMode As Byte = ViewMode
		Return True
	Case Else
		Return False
End Select
End Get
End Property

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
' A load happens only when no model is held yet. Otherwise a fresh ServerReplyContext is returned
' without contacting the server.
If ItemModel Is Nothing Then Return Await GetItemAsync()
Return New ServerReplyContext 'Item already loaded
End Function
Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads using the current UserRight value as the ID.
        Return Await GetItemAsync(UserRight, IncludeDependantsMask)
    End Function

Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

Me.IncludeDependantsMask = IncludeDependantsMask
' When no update is required, the method skips everything and returns an empty reply.
If Await UpdateRequiredAsync() Then

' Ensure the looups are loaded within a specific 
If ParentCollection Is Nothing Then
	' We are not part of a collection, ensure the lookups are loaded 
	LookupsLoaded = Await LoadLookupsAsync()
End If

BeforeGetItem()
            Dim UserRightProxy As New UserRightProxy(UseMaster, False)
            Dim ModelResult As ServerModelReplyContext(Of UserRightModel) = Await UserRightProxy.GetUserRightModelAsync(ID)

            If ModelResult.Success Then
                ' A successful call with no model is turned into a failure whose error names the
                ' missing ID.
                If ModelResult.Model Is Nothing Then
                    ' The model was not found in the database
                    CType(ModelResult, ServerReplyContext).ResultInformation = ""
                    CType(ModelResult, ServerReplyContext).Success = False
                    CType(ModelResult, ServerReplyContext).ErrorContext = New ErrorContext($"UserRight with ID {ID} not found", "", "")
                    Return CType(ModelResult, ServerReplyContext).ToServerReplyContext()
                End If

                ItemModel = ModelResult.Model
                ' Results from the linked-table load and from AfterGetItemAsync are not passed
                ' back. The reply returned is always the proxy's.
                Dim Result As ServerReplyContext = Await LoadLinkedTablesAsync()

                Result = Await AfterGetItemAsync()
                ' Cleared after loading so a freshly fetched item does not count as changed.
                Modified = False
            End If

            Return CType(ModelResult, ServerReplyContext).ToServerReplyContext
        End If

        Return New ServerReplyContext ' Top level viewmodel does not need updateing 
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task(Of ServerReplyContext).FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task(Of ServerReplyContext).FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous one succeeded, and the first failing reply is
        ' returned. Modified is cleared and sync data pushed only after all three steps succeed.
        Dim Result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Result.Success Then
            Dim UserRightProxy As New UserRightProxy(UseMaster, False)
            Result = Await UserRightProxy.UpdateUserRightModelAsync(ItemModel)
            If Result.Success Then
                Result = Await AfterUpdateUserCodeAsync()
                If Result.Success Then
                    Modified = False
                    Await UpdateLKDataAsync(UserRightProxy)
                End If
            End If
        End If
        Return Result
    End Function

    Public Async Function UpdateLKDataAsync(UserRightProxy As UserRightProxy) As Task
        ' An added or modified item is sent for sync as a new model carrying only UserRight,
        ' UserID and UserGroup. A deleted item is sent as its ID only. Any other state sends
        ' nothing.
        If CType(ItemModel, BaseModel).WasAddedOrModified() Then
Dim UpdateUserRightModel = New UserRightModel() With {
	.UserRight = Me.UserRight,
	.UserID = Me.UserID,
	.UserGroup = Me.UserGroup
}
            Await UserRightProxy.UpdateUserRightToSyncAsync(True, UpdateUserRightModel)
        ElseIf CType(ItemModel, BaseModel).WasDeleted() Then
            Await UserRightProxy.DeleteUserRightToSyncAsync(True, UserRight)
        End If
    End Function
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while the load is in
            ' progress does not start another load.
            LookupsLoaded = True

            Dim GetUserGroupLookupsResult = Await (New UserGroupProxy(UseMaster, False)).UserGroupLookupAsync("").ConfigureAwait(False)
            Dim UserGroupVmList As New List(Of LKUserGroupViewModel)

            If GetUserGroupLookupsResult.Success Then
                For Each LKMod In GetUserGroupLookupsResult.ModelList
                    UserGroupVmList.Add(New LKUserGroupViewModel With {.LKUserGroupModel = LKMod})

                Next
                ' In the attached case this setter writes the local field, while the getter still
                ' reads the collection's list.
                UserGroupLK = UserGroupVmList
            Else
                ' A failed lookup call leaves an empty list rather than Nothing.
                UserGroupLK = New List(Of LKUserGroupViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableUserGroupLK))
            RaisePropertyChanged("UserGroup_DisplayName")
        End If

        ' The completion hook runs on every call, even when lookups were already loaded. The
        ' method always returns True.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function
End Class
