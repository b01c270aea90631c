Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' One right of a user group (tblUserGroupRight), held in the user group record card's
''' UserGroupRightViewModelCollection: the menu command's FunctionKey and the read, write and
''' execute access granted to it. Read from its model or, with no model loaded, from its lookup
''' row; every setter writes to the model and flags the right and its collection as modified.
''' </summary>
Partial Public Class UserGroupRightViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Parent Collection"
    Private m_ParentCollection As UserGroupRightViewModelCollection
    Property ParentCollection As UserGroupRightViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As UserGroupRightViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
#End Region

#Region "Item Model Properties"
    Property ItemModel As UserGroupRightModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As UserGroupRightModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblUserGroupRight", "UserGroupRight")>
    Property UserGroupRight As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.UserGroupRight
            If LKUserGroupRightViewModel IsNot Nothing Then Return LKUserGroupRightViewModel.ID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.UserGroupRight
            If ChangePropertyValue(ItemModel.UserGroupRight, value, "UserGroupRight") Then RaisePropertyChanged("UserGroupRight")
            SetModified("UserGroupRight", OldValue)
        End Set
    End Property

    <VSEditor("tblUserGroupRight", "UserGroup")>
    Property UserGroup As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.UserGroup
            If LKUserGroupRightViewModel IsNot Nothing Then Return LKUserGroupRightViewModel.UserGroup
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.UserGroup
            If ChangePropertyValue(ItemModel.UserGroup, value, "UserGroup") Then RaisePropertyChanged("UserGroup")
            SetModified("UserGroup", OldValue)
        End Set
    End Property

    <VSEditor("tblUserGroupRight", "FunctionKey", MaxLength:=50)>
    Property FunctionKey As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FunctionKey Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.FunctionKey
            If LKUserGroupRightViewModel IsNot Nothing Then Return LKUserGroupRightViewModel.FunctionKey
            Return ""
        End Get
        Set(value As String)
            Dim OldValue As String = ItemModel.FunctionKey
            If ChangePropertyValue(ItemModel.FunctionKey, value, "FunctionKey") Then RaisePropertyChanged("FunctionKey")
            SetModified("FunctionKey", OldValue)
        End Set
    End Property

    <VSEditor("tblUserGroupRight", "ReadAccess")>
    Property ReadAccess As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.ReadAccess
            If LKUserGroupRightViewModel IsNot Nothing Then Return LKUserGroupRightViewModel.ReadAccess
            Return False
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ItemModel.ReadAccess
            If ChangePropertyValue(ItemModel.ReadAccess, value, "ReadAccess") Then RaisePropertyChanged("ReadAccess")
            SetModified("ReadAccess", OldValue)
        End Set
    End Property

    <VSEditor("tblUserGroupRight", "WriteAccess")>
    Property WriteAccess As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.WriteAccess
            If LKUserGroupRightViewModel IsNot Nothing Then Return LKUserGroupRightViewModel.WriteAccess
            Return False
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ItemModel.WriteAccess
            If ChangePropertyValue(ItemModel.WriteAccess, value, "WriteAccess") Then RaisePropertyChanged("WriteAccess")
            SetModified("WriteAccess", OldValue)
        End Set
    End Property

    <VSEditor("tblUserGroupRight", "ExecuteAccess")>
    Property ExecuteAccess As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.ExecuteAccess
            If LKUserGroupRightViewModel IsNot Nothing Then Return LKUserGroupRightViewModel.ExecuteAccess
            Return False
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ItemModel.ExecuteAccess
            If ChangePropertyValue(ItemModel.ExecuteAccess, value, "ExecuteAccess") Then RaisePropertyChanged("ExecuteAccess")
            SetModified("ExecuteAccess", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' An attached right flags its collection, a standalone one itself.
    ''' </summary>
    Private Sub SetModified(Of T)(PropertyName As String, OldValue As T)
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        Else
            Modified = True
        End If
        PropertyModified(PropertyName, OldValue, True)
    End Sub
#End Region

#Region "LK Property Values"
    Public ReadOnly Property LKUserGroupRightViewModel As LKUserGroupRightViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal ParentCollection As UserGroupRightViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "UserGroupRights"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
#End Region

    Protected Overrides Sub LoadLinkedTables()
    End Sub

#Region "Save Routines"
    ''' <summary>
    ''' Queues the sync record: an added or modified right with its values, a deleted one by its
    ''' key alone.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal UserGroupRightProxy As UserGroupRightProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim SyncModel As New syncUserGroupRightModel() With {.UserGroupRight = UserGroupRight, .UserGroup = UserGroup, .FunctionKey = FunctionKey,
                                                                 .ReadAccess = ReadAccess, .WriteAccess = WriteAccess, .ExecuteAccess = ExecuteAccess}
            Await UserGroupRightProxy.UpdateUserGroupRightToSyncAsync(True, SyncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await UserGroupRightProxy.DeleteUserGroupRightToSyncAsync(True, UserGroupRight, False)
        End If
    End Function
#End Region

End Class
