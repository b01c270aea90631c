Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

''' <summary>
''' One subject of a group (tblGroupSubject), held in the group record card's
''' GroupSubjectViewModelCollection. Read from its model or, with no model loaded, from its
''' lookup row; every setter writes to the model and flags the subject and its collection as
''' modified.
''' </summary>
Partial Public Class GroupSubjectViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Parent Collection"
    Private m_ParentCollection As GroupSubjectViewModelCollection
    Property ParentCollection As GroupSubjectViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As GroupSubjectViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
#End Region

#Region "Item Model Properties"
    Property ItemModel As Tortenix.Models.GroupSubjectModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Tortenix.Models.GroupSubjectModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblGroupSubject", "GroupSubject")>
    Property GroupSubject As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Empty
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupSubject
            ElseIf LKGroupSubjectViewModel IsNot Nothing Then
                Return LKGroupSubjectViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.GroupSubject
            If ChangePropertyValue(ItemModel.GroupSubject, value, "GroupSubject") Then
                Me.RaisePropertyChanged("GroupSubject")
            End If
            SetModified("GroupSubject", OldValue)
        End Set
    End Property

    <VSEditor("tblGroupSubject", "GroupID")>
    Property GroupID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Empty
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            ElseIf LKGroupSubjectViewModel IsNot Nothing Then
                Return LKGroupSubjectViewModel.GetValue(Of Guid)("GroupID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.GroupID
            If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                Me.RaisePropertyChanged("GroupID")
            End If
            SetModified("GroupID", OldValue)
        End Set
    End Property

    <VSEditor("tblGroupSubject", "Subject")>
    Property Subject As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Empty
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            ElseIf LKGroupSubjectViewModel IsNot Nothing Then
                Return LKGroupSubjectViewModel.GetValue(Of Guid)("Subject")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.Subject
            If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                Me.RaisePropertyChanged("Subject")
            End If
            SetModified("Subject", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' An attached subject flags its collection, a standalone one itself.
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
    Public ReadOnly Property LKGroupSubjectViewModel As LKGroupSubjectViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal ParentCollection As GroupSubjectViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "GroupSubjects"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
#End Region

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Public Shared ReadOnly Property GroupSubjectViewModel_DesignMode() As GroupSubjectViewModel
        Get
            Dim vm As New GroupSubjectViewModel(New GroupSubjectViewModelCollection(), True)
            vm.ItemModelBase = New Tortenix.Models.GroupSubjectModel()
            Return vm
        End Get
    End Property

#Region "Save Routines"
    ''' <summary>
    ''' Queues the sync record: an added or modified subject with its three keys, a deleted one by
    ''' its key alone.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal GroupSubjectProxy As GroupSubjectProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim GroupSubjectSyncModel As New Tortenix.Models.syncGroupSubjectModel() With {.GroupSubject = GroupSubject, .GroupID = GroupID, .Subject = [Subject]}
            Await GroupSubjectProxy.UpdateGroupSubjectToSyncAsync(True, GroupSubjectSyncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await GroupSubjectProxy.DeleteGroupSubjectToSyncAsync(True, GroupSubject, False)
        End If
    End Function
#End Region

End Class
