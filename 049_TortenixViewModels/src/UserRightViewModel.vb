Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' One user group a user belongs to (tblUserRight), held in the user record card's
''' UserRightViewModelCollection. Read from its model or, with no model loaded, from its lookup
''' row; every setter writes to the model and flags the right and its collection as modified.
''' </summary>
Partial Public Class UserRightViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Parent Collection"
    Private m_ParentCollection As UserRightViewModelCollection
    Property ParentCollection As UserRightViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As UserRightViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
#End Region

#Region "Item Model Properties"
    Property ItemModel As UserRightModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As UserRightModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblUserRight", "UserRight")>
    Property UserRight As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.UserRight
            If LKUserRightViewModel IsNot Nothing Then Return LKUserRightViewModel.ID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.UserRight
            If ChangePropertyValue(ItemModel.UserRight, value, "UserRight") Then RaisePropertyChanged("UserRight")
            SetModified("UserRight", OldValue)
        End Set
    End Property

    <VSEditor("tblUserRight", "UserID")>
    Property UserID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.UserID
            If LKUserRightViewModel IsNot Nothing AndAlso LKUserRightViewModel.LKUserRightModel IsNot Nothing Then Return LKUserRightViewModel.LKUserRightModel.UserID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.UserID
            If ChangePropertyValue(ItemModel.UserID, value, "UserID") Then RaisePropertyChanged("UserID")
            SetModified("UserID", OldValue)
        End Set
    End Property

    <VSEditor("tblUserRight", "UserGroup")>
    Property UserGroup As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.UserGroup
            If LKUserRightViewModel IsNot Nothing AndAlso LKUserRightViewModel.LKUserRightModel IsNot Nothing Then Return LKUserRightViewModel.LKUserRightModel.UserGroup
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.UserGroup
            If ChangePropertyValue(ItemModel.UserGroup, value, "UserGroup") Then RaisePropertyChanged("UserGroup")
            SetModified("UserGroup", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' An attached right flags its collection, a standalone one itself.
    ''' </summary>
    Private Sub SetModified(PropertyName As String, OldValue As Guid)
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
    Public ReadOnly Property LKUserRightViewModel As LKUserRightViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal ParentCollection As UserRightViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "UserRights"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
#End Region

    Protected Overrides Sub LoadLinkedTables()
    End Sub

#Region "Save Routines"
    ''' <summary>
    ''' Queues the sync record through the rights proxy: an added or modified right with its
    ''' keys, a deleted one by its key alone.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal UserRightProxy As Tortenix.Xperios.DataProxy.UserRightProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim SyncModel As New Tortenix.Xperios.Models.UserRightModel With {.UserRight = UserRight, .UserID = UserID, .UserGroup = UserGroup}
            Await UserRightProxy.UpdateUserRightToSyncAsync(True, SyncModel)
        ElseIf ItemModel.WasDeleted() Then
            Await UserRightProxy.DeleteUserRightToSyncAsync(True, UserRight)
        End If
    End Function
#End Region

End Class
