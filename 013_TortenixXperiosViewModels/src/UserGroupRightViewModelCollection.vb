' Holds the access rights (read, write, execute) that one user group has on application functions,
' and turns them into menu-shaped trees for editing and display. Rights load from the server
' through UserGroupRightProxy into VmList, either as lookup records or as full models.
' BuildEditList walks the application menu three levels deep and attaches each item's matching
' right. BuildViewList then prunes that tree to the entries that grant something. UpdateAsync maps
' edited tree nodes back onto VmList as adds, flag changes or deletions, then UpdateListAsync
' saves and syncs them; a dependent collection reads its user group lookups from the parent
' instead of loading them.
#If TargetFramework <> "net5.0" Then
Imports System.Collections.Generic
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices.RuntimeHelpers
#End If

''' <summary>
''' Rights are matched to menu items by FunctionKey equal to the menu item key, and that key links
''' every tree method below to VmList.
''' </summary>
Public Class UserGroupRightViewModelCollection
    Inherits ListBaseViewModelCollection(Of UserGroupRightViewModel)

    ''' <summary>
    ''' Own copy of the user group lookup; it is read back only when IsDependancyViewModel is False,
    ''' otherwise the getter asks the parent.
    ''' </summary>
    Private m_UserGroupLK As List(Of LKUserGroupViewModel)

    ''' <summary>
    ''' Group that UpdateChildNodesAsync stamps on every right it creates, so it must be set before
    ''' UpdateAsync runs.
    ''' </summary>
    Private m_UserGroup As Guid

    ''' <summary>
    ''' Pruned tree built by BuildViewList: only nodes that grant an access, or that lead to one
    ''' that does.
    ''' </summary>
    Private m_UserGroupRightViewItems As IEnumerable(Of UserGroupRightNode)

    ''' <summary>
    ''' Full menu tree built by BuildEditList; BuildViewList copies from it and UpdateAsync writes
    ''' it back to VmList.
    ''' </summary>
    Private m_UserGroupRightEditItems As IEnumerable(Of UserGroupRightNode)

    ''' <summary>
    ''' Root, parent and dependency flag are stored before InitialiseViewModel runs.
    ''' IsDependancyViewModel defaults to True, so a caller that omits it gets its lookups from
    ''' ParentViewModel.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel
    End Sub

    ''' <summary>
    ''' Column caption: a label supplied through UserGetLabelDsc wins; otherwise the language string
    ''' for the key is used, with the English text as its fallback. The five other _ColLabel
    ''' properties follow the same pattern, each with its own key.
    ''' </summary>
    Public ReadOnly Property ExecuteAccess_ColLabel() As String
        Get
            Dim tmpLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ExecuteAccess", tmpLabelDsc) Then
                tmpLabelDsc = XperiosLanguage.GetLanguageString("ExecuteAccess", "Execute Access")
            End If

            Return tmpLabelDsc
        End Get

    End Property

    Public ReadOnly Property FunctionKey_ColLabel() As String
        Get
            Dim tmpLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("FunctionKey", tmpLabelDsc) Then
                tmpLabelDsc = XperiosLanguage.GetLanguageString("FunctionKey", "Function Key")
            End If

            Return tmpLabelDsc
        End Get

    End Property

    Public ReadOnly Property ReadAccess_ColLabel() As String
        Get
            Dim tmpLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ReadAccess", tmpLabelDsc) Then
                tmpLabelDsc = XperiosLanguage.GetLanguageString("ReadAccess", "Read Access")
            End If

            Return tmpLabelDsc
        End Get

    End Property

    Public ReadOnly Property UserGroup_ColLabel() As String
        Get
            Dim tmpLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("UserGroup", tmpLabelDsc) Then
                tmpLabelDsc = XperiosLanguage.GetLanguageString("UserGroup", "User Group")
            End If

            Return tmpLabelDsc
        End Get

    End Property

    Public ReadOnly Property UserGroupRight_ColLabel() As String
        Get
            Dim tmpLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("UserGroupRight", tmpLabelDsc) Then
                tmpLabelDsc = XperiosLanguage.GetLanguageString("UserGroupRight", "User Group Right")
            End If

            Return tmpLabelDsc
        End Get

    End Property

    Public ReadOnly Property WriteAccess_ColLabel() As String
        Get
            Dim tmpLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("WriteAccess", tmpLabelDsc) Then
                tmpLabelDsc = XperiosLanguage.GetLanguageString("WriteAccess", "Write Access")
            End If

            Return tmpLabelDsc
        End Get

    End Property

    ''' <summary>
    ''' Counts one extra update stage on the root only when at least one right is added, modified or
    ''' deleted, so an unchanged collection adds nothing; items without a model are ignored.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                Dim tmpViewModel As IUpdateableViewModel = Me.RootViewModel
                tmpViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' When dependent, the getter ignores m_UserGroupLK and fetches the parent's property named
    ''' UserGroupLK, so the setter (used by LoadLookupsAsync) only takes effect for a standalone
    ''' collection.
    ''' </summary>
    Public Property UserGroupLK() As List(Of LKUserGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKUserGroupViewModel))("UserGroupLK")
            Else
                Return m_UserGroupLK
            End If
        End Get
        Set
            m_UserGroupLK = value
        End Set
    End Property

    ''' <summary>
    ''' Standalone, the list is UserGroupLK passed through FilterLookup keyed on UserGroup;
    ''' dependent, the parent's own AvailableUserGroupLK is returned.
    ''' </summary>
    Public ReadOnly Property AvailableUserGroupLK() As List(Of LKUserGroupViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKUserGroupViewModel))("AvailableUserGroupLK")
            Else
                Return FilterLookup(Of LKUserGroupViewModel)("UserGroup", UserGroupLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Change notification fires only when ChangePropertyValue reports that the value changed.
    ''' </summary>
    Public Property UserGroup() As Guid
        Get
            Return m_UserGroup
        End Get
        Set (value As Guid)
            If Me.ChangePropertyValue(Me.m_UserGroup, value, "") Then
                Me.RaisePropertyChanged("UserGroup")
            End If
        End Set
    End Property

    Public Property UserGroupRightViewItems() As IEnumerable(Of UserGroupRightNode)
        Get
            Return m_UserGroupRightViewItems
        End Get
        Set (value As IEnumerable(Of UserGroupRightNode))
            If Me.ChangePropertyValue(Me.m_UserGroupRightViewItems, value, "") Then
                Me.RaisePropertyChanged("UserGroupRightViewItems")
            End If
        End Set
    End Property

    Public Property UserGroupRightEditItems() As IEnumerable(Of UserGroupRightNode)
        Get
            Return m_UserGroupRightEditItems
        End Get
        Set (value As IEnumerable(Of UserGroupRightNode))
            If Me.ChangePropertyValue(Me.m_UserGroupRightEditItems, value, "") Then
                Me.RaisePropertyChanged("UserGroupRightEditItems")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Walks MenuManager.MenuStack to three levels. The top level keeps only Menu and Action items,
    ''' the two lower levels take every child, and each level is ordered by ItemPosition then
    ''' ItemName. Items nested deeper than the third level are not included. Each node takes its
    ''' flags from the matching right in VmList, and items without a right keep the node's default
    ''' flags, so VmList must be loaded for the group before this runs.
    ''' </summary>
    Public Sub BuildEditList()

        Dim tmpList As List(Of UserGroupRightNode) = New List(Of UserGroupRightNode)
        For Each tmpNode In From tmpMenuItem In MenuManager.MenuStack.ChildItems Where tmpMenuItem.ItemType = MenuCommandType.Menu OrElse tmpMenuItem.ItemType = MenuCommandType.Action Order By tmpMenuItem.ItemPosition, tmpMenuItem.ItemName
            ' FirstOrDefault means that if two rights share a FunctionKey, only the first one's
            ' flags show in the tree.
            Dim tmpRight = Me.VmList.FirstOrDefault(Function(x) x.FunctionKey = tmpNode.ItemKey)
            ' Edit nodes carry the parent view model; the view copies made in BuildViewList do
            ' not.
            Dim tmpUserGroupRightNode = New UserGroupRightNode With {
                .UserGroupViewModel = Me.ParentViewModel,
                .MenuName = tmpNode.ItemName,
                .MenuKey = tmpNode.ItemKey,
                .MenuItemType = tmpNode.ItemType
            }

            If tmpRight IsNot Nothing Then
                tmpUserGroupRightNode.ReadAccess = tmpRight.ReadAccess
                tmpUserGroupRightNode.WriteAccess = tmpRight.WriteAccess
                tmpUserGroupRightNode.ExecuteAccess = tmpRight.ExecuteAccess

            End If

            For Each tmpChildNode In (From tmpMenuItem In tmpNode.ChildItems Order By tmpMenuItem.ItemPosition, tmpMenuItem.ItemName)
                Dim tmpRight2 = Me.VmList.FirstOrDefault(Function(x) x.FunctionKey = tmpChildNode.ItemKey)
                Dim tmpUserGroupRightNode2 = New UserGroupRightNode With {
                    .UserGroupViewModel = Me.ParentViewModel,
                    .MenuName = tmpChildNode.ItemName,
                    .MenuKey = tmpChildNode.ItemKey,
                    .MenuItemType = tmpChildNode.ItemType
                }

                If tmpRight2 IsNot Nothing Then
                    tmpUserGroupRightNode2.ReadAccess = tmpRight2.ReadAccess
                    tmpUserGroupRightNode2.WriteAccess = tmpRight2.WriteAccess
                    tmpUserGroupRightNode2.ExecuteAccess = tmpRight2.ExecuteAccess
                End If

                ' Third and last level; the children of these items are never read.
                For Each tmpSubChildNode In (From tmpMenuItem In tmpChildNode.ChildItems Order By tmpMenuItem.ItemPosition, tmpMenuItem.ItemName)
                    Dim tmpRight3 = Me.VmList.FirstOrDefault(Function(x) x.FunctionKey = tmpSubChildNode.ItemKey)
                    Dim tmpUserGroupRightNode3 = New UserGroupRightNode With {
                        .UserGroupViewModel = Me.ParentViewModel,
                        .MenuName = tmpSubChildNode.ItemName,
                        .MenuKey = tmpSubChildNode.ItemKey,
                        .MenuItemType = tmpSubChildNode.ItemType
                    }

                    If tmpRight3 IsNot Nothing Then
                        tmpUserGroupRightNode3.ReadAccess = tmpRight3.ReadAccess
                        tmpUserGroupRightNode3.WriteAccess = tmpRight3.WriteAccess
                        tmpUserGroupRightNode3.ExecuteAccess = tmpRight3.ExecuteAccess
                    End If

                    tmpUserGroupRightNode2.ChildNodes.Add(tmpUserGroupRightNode3)

                Next

                tmpUserGroupRightNode.ChildNodes.Add(tmpUserGroupRightNode2)

            Next

            tmpList.Add(tmpUserGroupRightNode)

        Next

        ' The new tree replaces the old one through the property setter, so bindings are notified
        ' when ChangePropertyValue sees a different value.
        Me.UserGroupRightEditItems = tmpList

    End Sub

    ''' <summary>
    ''' Makes a copy of the edit tree that keeps only what grants access, checked bottom up.
    ''' Example: a top menu with no flags, a child with no flags and a grandchild with Read only
    ''' gives all three nodes; clear that Read and the grandchild, child and top menu all drop out.
    ''' BuildEditList must run first, since the loop reads UserGroupRightEditItems.
    ''' </summary>
    Public Sub BuildViewList()
        Dim tmpList As List(Of UserGroupRightNode) = New List(Of UserGroupRightNode)
        For Each tmpItem In Me.UserGroupRightEditItems

            Dim tmpNode = New UserGroupRightNode With {
                .MenuName = tmpItem.MenuName,
                .MenuKey = tmpItem.MenuKey,
                .MenuItemType = tmpItem.MenuItemType,
                .ExecuteAccess = tmpItem.ExecuteAccess,
                .ReadAccess = tmpItem.ReadAccess,
                .WriteAccess = tmpItem.WriteAccess
            }

            For Each tmpSubItem In tmpItem.ChildNodes

                Dim tmpChildNode = New UserGroupRightNode With {
                .MenuName = tmpSubItem.MenuName,
                .MenuKey = tmpSubItem.MenuKey,
                .MenuItemType = tmpSubItem.MenuItemType,
                .ExecuteAccess = tmpSubItem.ExecuteAccess,
                .ReadAccess = tmpSubItem.ReadAccess,
                .WriteAccess = tmpSubItem.WriteAccess
            }

                For Each tmpChildItem In tmpSubItem.ChildNodes
                    Dim tmpLeafNode = New UserGroupRightNode With {
                        .MenuName = tmpChildItem.MenuName,
                        .MenuKey = tmpChildItem.MenuKey,
                        .MenuItemType = tmpChildItem.MenuItemType,
                        .ExecuteAccess = tmpChildItem.ExecuteAccess,
                        .ReadAccess = tmpChildItem.ReadAccess,
                        .WriteAccess = tmpChildItem.WriteAccess
                    }

                    ' A leaf survives only if at least one of its three flags is set.
                    If tmpChildItem.ExecuteAccess OrElse tmpChildItem.ReadAccess OrElse tmpChildItem.WriteAccess Then
                        tmpChildNode.ChildNodes.Add(tmpLeafNode)
                    End If

                Next

                ' A child is tested after its leaves, so a node without flags of its own still
                ' appears when a descendant grants access.
                If tmpChildNode.ChildNodes.Count > 0 OrElse tmpChildNode.ExecuteAccess OrElse tmpChildNode.ReadAccess OrElse tmpChildNode.WriteAccess Then
                    tmpNode.ChildNodes.Add(tmpChildNode)
                End If

            Next

            If tmpNode.ChildNodes.Count > 0 OrElse tmpNode.ExecuteAccess OrElse tmpNode.ReadAccess OrElse tmpNode.WriteAccess Then
                tmpList.Add(tmpNode)
            End If

        Next

        Me.UserGroupRightViewItems = tmpList

    End Sub

    ''' <summary>
    ''' Fetches one right's lookup record by ID, wraps it in a view model without a full model,
    ''' loads it and makes it the current list item. On a failed lookup the error context is copied
    ''' into the reply and nothing is created; the Using block disposes the proxy either way.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of UserGroupRightViewModel))

        Dim tmpReply As ServerObjectReplyContext(Of UserGroupRightViewModel) = New ServerObjectReplyContext(Of UserGroupRightViewModel)

        Using tmpDataProxy As UserGroupRightProxy = New UserGroupRightProxy(Me.UseMaster, False)

            Dim tmpLKReply As ServerLKModelReplyContext(Of LKUserGroupRightModel) = Await tmpDataProxy.UserGroupRightLookupItemAsync(ID)

            If Not tmpLKReply.Success Then
                tmpReply.SetError(tmpLKReply.ErrorContext, "")
                Return tmpReply
            Else

                Dim tmpVM As UserGroupRightViewModel = New UserGroupRightViewModel(Me, True, Nothing, New LKUserGroupRightViewModel With {.LKUserGroupRightModel = tmpLKReply.Model}, False)

                Await tmpVM.InitialiseDataloadAsync()

                tmpReply.ReplyObject = tmpVM

                Await Me.SetCurrentListItemAsync(tmpVM)

            End If

        End Using

        Return tmpReply

    End Function

    ''' <summary>
    ''' Loads the lookup records matching Predicate (empty by default) as view models. The list is
    ''' cleared before the server call, so a failed call leaves it empty and returns the server's
    ''' error. On success the collection is refreshed and the current record chosen with
    ''' SetCurrentAfterDeleteOrUnDo.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using tmpDataProxy As UserGroupRightProxy = New UserGroupRightProxy(Me.UseMaster, False)
            Dim tmpReply As ServerLKModelListReplyContext(Of LKUserGroupRightModel) = Await tmpDataProxy.UserGroupRightLookupAsync(Predicate)

            If tmpReply.Success Then

                For Each tmpSearchItem In tmpReply.ModelList
                    Await New UserGroupRightViewModel(Me, True, Nothing, New LKUserGroupRightViewModel With {.LKUserGroupRightModel = tmpSearchItem}, False).InitialiseDataloadAsync()
                Next

            Else

                Return tmpReply.ToServerReplyContext()

            End If
        End Using

        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentAfterDeleteOrUnDo)

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Like GetLookupListAsync, but restricted to one group and with no refresh at the end. When
    ''' ClearList is False, records whose UserGroupRight is already in VmList are skipped, so
    ''' repeated calls do not duplicate rights; with the default True the list was emptied and
    ''' nothing can match.
    ''' </summary>
    Public Async Function GetLookupByUserGroupAsync(UserGroup As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using tmpDataProxy As UserGroupRightProxy = New UserGroupRightProxy(Me.UseMaster, False)
            Dim tmpReply As ServerLKModelListReplyContext(Of LKUserGroupRightModel) = Await tmpDataProxy.UserGroupRightLookupByUserGroupAsync(UserGroup)

            If tmpReply.Success Then

                For Each tmpSearchItem In tmpReply.ModelList

                    If Not ClearList AndAlso Me.VmList.Any(Function(x) x.UserGroupRight = tmpSearchItem.UserGroupRight) Then
                        Continue For
                    End If

                    Await New UserGroupRightViewModel(Me, True, Nothing, New LKUserGroupRightViewModel With {.LKUserGroupRightModel = tmpSearchItem}, False).InitialiseDataloadAsync()
                Next

            Else

                Return tmpReply.ToServerReplyContext()

            End If
        End Using

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Replaces the whole list with the single full model for ID. The list is cleared only after a
    ''' successful reply that carries a model, so a failure or a missing record leaves the current
    ''' items in place. Lookups are loaded here when the collection is standalone.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim tmpReply As ServerModelReplyContext(Of UserGroupRightModel) = Await (New UserGroupRightProxy(Me.UseMaster, False)).GetUserGroupRightModelAsync(ID)

        If tmpReply.Success AndAlso tmpReply.Model IsNot Nothing Then
            Dim tmpVM As UserGroupRightViewModel

            Me.VmList.Clear()

            tmpVM = New UserGroupRightViewModel(Me, True, tmpReply.Model, Nothing, False)
            Await tmpVM.InitialiseDataloadAsync()

            If Not Me.IsDependancyViewModel Then
                Dim tmpViewModel = Me
                tmpViewModel.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return tmpReply
    End Function

    ''' <summary>
    ''' Pages through all rights, including archived ones when XperiosViewModel.IncludeArchive is
    ''' set. Only the first page clears the list: Offset 0, Take 50 replaces it, and Offset 50, Take
    ''' 50 appends the next 50.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using tmpDataProxy As UserGroupRightProxy = New UserGroupRightProxy(Me.UseMaster, False)

            Dim tmpReply As ServerModelListReplyContext(Of UserGroupRightModel) = Await tmpDataProxy.GetUserGroupRightModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await Me.LoadListAsync(tmpReply, Offset = 0)

            Return tmpReply.ToServerReplyContext()

        End Using

    End Function

    ''' <summary>
    ''' Loads full models for one group. ClearList defaults to False here, so results append to
    ''' VmList without the duplicate check that GetLookupByUserGroupAsync uses; pass True to replace
    ''' the list.
    ''' </summary>
    Public Async Function GetItemsByUserGroupAsync(UserGroup As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserGroupRightModel))

        ' Load Right in the system
        Dim tmpReply As ServerModelListReplyContext(Of UserGroupRightModel) = Await (New UserGroupRightProxy(Me.UseMaster, False)).GetUserGroupRightModelListByUserGroupAsync(UserGroup)
        Await Me.LoadListAsync(tmpReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Dim tmpViewModel = Me
            tmpViewModel.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return tmpReply

    End Function

    ''' <summary>
    ''' Does nothing on a failed reply, not even clearing, so the existing list survives an error.
    ''' Each model is wrapped in a view model constructed with this collection as parent and
    ''' initialised, then both list properties are raised for bindings.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of UserGroupRightModel), Optional ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each tmpServerModel In ServerReply.ModelList
                Dim tmpVM As UserGroupRightViewModel = New UserGroupRightViewModel(Me, True, tmpServerModel, Nothing, False)
                Await tmpVM.InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges models from a parent into the list by UserGroupRight. An existing view model gets the
    ''' new model swapped in; otherwise a new one is built. Either way it is re-initialised and its
    ''' linked tables are loaded, one item at a time.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of UserGroupRightModel)) As Task

        For Each tmpModel In ItemList

            ' Check if this item is already in the list
            Dim tmpVM = Me.VmList.FirstOrDefault(Function(x) x.UserGroupRight = tmpModel.UserGroupRight)

            If tmpVM Is Nothing Then
                tmpVM = New UserGroupRightViewModel(Me, True, tmpModel, Nothing, False)
            Else
                tmpVM.ItemModel = tmpModel
            End If

            Await tmpVM.InitialiseDataloadAsync()
            Await tmpVM.GetLinkedTablesAsync()
        Next
    End Function

    ''' <summary>
    ''' Saves in a fixed order and stops at the first failed step, returning that reply. The order
    ''' is: pre-process code on every item, before-update code on items needing update under
    ''' ObjectStateAction, one batch save, lookup refresh, sync calls, after-update code, then
    ''' post-process code. AcceptAllChanges is reached only when every step succeeded, so an early
    ''' return leaves change states as this method found them.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim tmpServerReply As New ServerReplyContext

        Dim tmpDataProxy As UserGroupRightProxy = New UserGroupRightProxy(Me.UseMaster, False)
        Dim tmpUpdateList As New List(Of UserGroupRightModel)
        Dim tmpDeleteList As New List(Of Guid)

        ' First item is to loop through all of the UserGroupRight ViewModels that are New or Modified and call the BeforeUpdateProcessUserCodeAsync method
        For Each tmpViewModel In Me.VmList
            tmpServerReply = Await tmpViewModel.BeforeUpdateProcessUserCodeAsync()
            If Not tmpServerReply.Success Then
                Return tmpServerReply
            End If
        Next

        For Each tmpUserGroupRightViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            tmpServerReply = Await tmpUserGroupRightViewModel.BeforeUpdateUserCodeAsync()
            If Not tmpServerReply.Success Then
                Return tmpServerReply
            End If
        Next

        ' Create a list of models to update
        Dim tmpSaveList = (From UserGroupRightViewModel In Me.VmList Where UserGroupRightViewModel.ItemModelBase IsNot Nothing AndAlso UserGroupRightViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select UserGroupRightViewModel.ItemModel).ToList()

        ' An empty save list skips the proxy entirely, including the sync calls and the progress
        ' step, but the post-process code and the accept step below still run.
        If tmpSaveList.Count > 0 Then

            tmpServerReply = Await tmpDataProxy.UpdateUserGroupRightModelListAsync(tmpSaveList)

            If Not tmpServerReply.Success Then
                Return tmpServerReply
            End If

            If tmpServerReply.Success Then

                ' After a successful save, lookup records for added or modified items are re-read
                ' so their LK view models hold the server's values; a failed re-read is ignored
                ' for that item.
                For Each tmpUserGroupRight In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim tmpLKReply As ServerLKModelReplyContext(Of LKUserGroupRightModel) = Await tmpDataProxy.UserGroupRightLookupItemAsync(tmpUserGroupRight.UserGroupRight)

                    If (tmpLKReply.Success) AndAlso (tmpUserGroupRight.LKUserGroupRightViewModel IsNot Nothing) AndAlso (tmpLKReply.Model IsNot Nothing) Then
                        tmpUserGroupRight.LKUserGroupRightViewModel.LKUserGroupRightModel = tmpLKReply.Model
                    End If
                Next
            Else
                Return tmpServerReply
            End If

            ' Only items whose lookup view model has ModifyProperties set go to the sync calls:
            ' added or modified ones as a fresh copy of their six fields, deleted ones by
            ' UserGroupRight ID alone.
            For Each tmpViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If tmpViewModel.LKUserGroupRightViewModel IsNot Nothing AndAlso tmpViewModel.LKUserGroupRightViewModel.ModifyProperties Then
                    If tmpViewModel.ItemModel.IsAddedOrModified() Then

                        Dim tmpSyncModel As New UserGroupRightModel With {
                                                .UserGroupRight = tmpViewModel.UserGroupRight,
                                                .UserGroup = tmpViewModel.UserGroup,
                                                .FunctionKey = tmpViewModel.FunctionKey,
                                                .ReadAccess = tmpViewModel.ReadAccess,
                                                .WriteAccess = tmpViewModel.WriteAccess,
                                                .ExecuteAccess = tmpViewModel.ExecuteAccess
                                            }
                        tmpUpdateList.Add(tmpSyncModel)

                    ElseIf tmpViewModel.ItemModelBase.IsDeleted() Then
                        tmpDeleteList.Add(tmpViewModel.UserGroupRight)
                    End If

                End If
            Next

            If tmpUpdateList.Count > 0 Then
                tmpServerReply = Await tmpDataProxy.UpdateUserGroupRightListToSyncAsync(True, tmpUpdateList)
                If Not tmpServerReply.Success Then
                    Return tmpServerReply
                End If
            End If

            If tmpDeleteList.Count > 0 Then
                tmpServerReply = Await tmpDataProxy.DeleteUserGroupRightListToSyncAsync(True, tmpDeleteList)
                If Not tmpServerReply.Success Then
                    Return tmpServerReply
                End If
            End If

            ' After-update code runs for items flagged WasAddedOrModifiedOrDeleted, so deletions
            ' are included.
            For Each tmpViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                tmpServerReply = Await tmpViewModel.AfterUpdateUserCodeAsync()
                If Not tmpServerReply.Success Then
                    Return tmpServerReply
                End If
            Next

            ' Root progress advances by one only when this call saved items; IncrementUpdateStages
            ' adds to the root's stage count when the list has changes.
            If RootViewModel IsNot Nothing Then
                Dim tmpViewmodel As IUpdateableViewModel = RootViewModel
                tmpViewmodel.UpdateProgress += 1
            End If

        End If

        ' Post-process code runs for every item, saved or not; on failure that item's Modified
        ' flag is cleared before returning.
        For Each tmpViewModel In Me.VmList
            tmpServerReply = Await tmpViewModel.AfterUpdateProcessUserCodeAsync()
            If Not tmpServerReply.Success Then
                tmpViewModel.Modified = False
                Return tmpServerReply
            End If
        Next

        ' Action
        For Each UserGroupRightViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            ' The loop runs over a ToList snapshot because deleted items are removed from VmList
            ' inside it, which live enumeration would not allow. An item still in the Deleted
            ' state after AcceptAllChanges leaves the collection.
            UserGroupRightViewModel.ItemModel.AcceptAllChanges()

            If UserGroupRightViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                ' Item was deleted so remove it from the list
                Me.VmList.Remove(UserGroupRightViewModel)
            End If
        Next

        Return tmpServerReply

    End Function

    ''' <summary>
    ''' The body runs once per collection, guarded by LookupsLoaded. A dependent collection only
    ''' sets the flag, since UserGroupLK then comes from the parent. A standalone one loads every
    ''' user group with an empty predicate; a failed load yields an empty list rather than an error,
    ''' and the method returns True in all cases.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then
            If Not Me.IsDependancyViewModel Then ' Only load if not dependency view model
                Dim tmpLKReply As ServerLKModelListReplyContext(Of LKUserGroupModel)
                ' Load UserGroup in the system
                tmpLKReply = Await (New UserGroupProxy(Me.UseMaster, False)).UserGroupLookupAsync("")
                Dim tmpLKUserGroupList As List(Of LKUserGroupViewModel) = New List(Of LKUserGroupViewModel)
                If tmpLKReply.Success Then
                    For Each tmpLKModel In tmpLKReply.ModelList
                        tmpLKUserGroupList.Add(New LKUserGroupViewModel With {.LKUserGroupModel = tmpLKModel})
                    Next
                    Me.UserGroupLK = tmpLKUserGroupList
                Else
                    Me.UserGroupLK = New List(Of LKUserGroupViewModel)
                End If
                ' Raised so controls bound to the filtered lookup and the group's display name
                ' re-read the new list.
                Me.RaisePropertyChanged("AvailableUserGroupLK")
                Me.RaisePropertyChanged("UserGroup_DisplayName")
            End If
            Me.LookupsLoaded = True
        End If

        Return True

    End Function

    ''' <summary>
    ''' Applies the edit tree to VmList first, then saves. If applying the tree fails, nothing is
    ''' saved and the root's Modified flag is left alone. Otherwise the flag is cleared after
    ''' UpdateListAsync, and that method's reply is returned.
    ''' </summary>
    Public Async Function UpdateAsync() As Task(Of ServerReplyContext)

        Dim tmpReply As ServerReplyContext = Await Me.UpdateChildNodesAsync(Me.UserGroupRightEditItems)

        If tmpReply.Success Then
            tmpReply = Await Me.UpdateListAsync()
            Me.RootViewModel.Modified = False
        End If

        Return tmpReply

    End Function

    ''' <summary>
    ''' Recursively maps each edit node onto the right whose FunctionKey equals MenuKey, a parent
    ''' before its children. With no right and no flag, nothing happens. With no right but a flag, a
    ''' new Added right is made for UserGroup with a new Guid and a matching lookup model; Write
    ''' only gives Read False, Write True, Execute False. The first failed reload or failed child
    ''' call ends the walk.
    ''' </summary>
    Private Async Function UpdateChildNodesAsync(NodeList As IEnumerable(Of UserGroupRightNode)) As Task(Of ServerReplyContext)

        Dim tmpReply As ServerReplyContext = New ServerReplyContext()

        For Each tmpNode In NodeList

            Dim tmpRight = Me.VmList.FirstOrDefault(Function(x) x.FunctionKey = tmpNode.MenuKey)

            If tmpRight Is Nothing Then
                If tmpNode.ReadAccess OrElse tmpNode.WriteAccess OrElse tmpNode.ExecuteAccess Then
                    Dim tmpModel = New UserGroupRightModel With {
                        .UserGroupRight = Guid.NewGuid(),
                        .UserGroup = Me.UserGroup,
                        .ExecuteAccess = tmpNode.ExecuteAccess,
                        .ReadAccess = tmpNode.ReadAccess,
                        .WriteAccess = tmpNode.WriteAccess,
                        .FunctionKey = tmpNode.MenuKey
                    }

                    tmpModel.ObjectState = DataEnums.ObjectStateEnum.Added

                    Dim tmpLKModel As LKUserGroupRightModel = New LKUserGroupRightModel With {
                        .UserGroupRight = tmpModel.UserGroupRight,
                        .UserGroup = Me.UserGroup,
                        .ExecuteAccess = tmpModel.ExecuteAccess,
                        .ReadAccess = tmpModel.ReadAccess,
                        .WriteAccess = tmpModel.WriteAccess,
                        .FunctionKey = tmpModel.FunctionKey
                    }
                    tmpRight = New UserGroupRightViewModel(Me, True, tmpModel, New LKUserGroupRightViewModel With {.LKBaseModel = tmpLKModel}, False)
                End If
            Else
                ' The full item is reloaded before its flags change; a failed reload returns at
                ' once, leaving nodes handled earlier already changed.
                tmpReply = Await tmpRight.GetItemAsync(Core.DataEnums.SetCurrentRecordEnum.SetNewAtTop)
                If Not tmpReply.Success Then
                    Return tmpReply
                Else
                    If tmpNode.ReadAccess OrElse tmpNode.WriteAccess OrElse tmpNode.ExecuteAccess Then
                        tmpRight.ExecuteAccess = tmpNode.ExecuteAccess
                        tmpRight.ReadAccess = tmpNode.ReadAccess
                        tmpRight.WriteAccess = tmpNode.WriteAccess

                    Else
                        ' Clearing all three flags deletes the right instead of keeping one with
                        ' no access; UpdateListAsync then sends it as a deletion.
                        tmpRight.ItemModel.MarkAllAsDeleted()
                    End If
                End If

            End If

            If tmpNode.ChildNodes.Count > 0 Then
                ' Add child nodes
                tmpReply = Await Me.UpdateChildNodesAsync(tmpNode.ChildNodes)

                If Not tmpReply.Success Then
                    Return tmpReply
                End If

            End If

        Next

        ' The reply is the last one produced, or a new context if no existing right was reloaded
        ' and no child list was visited.
        Return tmpReply

    End Function

End Class
