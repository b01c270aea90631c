' Wraps one ServiceRequest_SelectApprovalRequiredByTeacherModel as a list item, giving typed
' access to state held in the base class. Parent properties read through the owning collection and
' yield Nothing when it is absent. Outside design mode, the constructor links the item to that
' collection and, if attached, adds it to the collection's VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ServiceRequest_SelectApprovalRequiredByTeacherViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As ServiceRequest_SelectApprovalRequiredByTeacherViewModelCollection
        Get
            ' CType returns Nothing when no parent is set.
            Return CType(Me.ParentListCollection, ServiceRequest_SelectApprovalRequiredByTeacherViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As Models.ServiceRequest_SelectApprovalRequiredByTeacherModel
        Get
            Return CType(Me.ItemModelBase, Models.ServiceRequest_SelectApprovalRequiredByTeacherModel)
        End Get
        Set(value As Models.ServiceRequest_SelectApprovalRequiredByTeacherModel)
            ' ItemModelBase holds the model, so the getter reads this same value back as the typed
            ' model.
            Me.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' An item built in design mode has no parent, so this returns Nothing instead of
            ' failing.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As ServiceRequest_SelectApprovalRequiredByTeacherViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                ' With Attach False the parent link is kept but the item stays out of VmList.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        Me.ItemTypeDsc = "ServiceRequest_SelectApprovalRequiredByTeachers"
        ' Runs in both modes, after ItemTypeDsc is set.
        InitialiseViewModel()

    End Sub
End Class
