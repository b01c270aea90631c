' Builds the list-item view model and links it to its parent collection. Each item can register
' itself in that collection's VmList, and ItemModel is the row model that the field properties
' read and write.
Imports Tortenix.Core.Impl
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models


Partial Public Class DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Outside design mode the parent must be stored before VmList.Add, because ParentCollection
    ''' reads it back from the base. ItemTypeDsc is set before InitialiseViewModel in every mode.
    ''' </summary>
    Sub New(ParentCollection As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode() Then 'Only do this if we are not in design mode      
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Mybase.ItemTypeDsc = "DLInvoice_SelectDashboardDisplayByDebtor_TransTypes"
        MyBase.InitialiseViewModel()
    End Sub

    Public ReadOnly Property ParentCollection() As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection
        Get
            Return MyBase.ParentListCollection
        End Get
    End Property

    Public Property ItemModel() As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel
        Get
            Return ItemModelBase
        End Get
        Set(value As DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel)
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' Returns Nothing when no parent collection was set, as for an item built in design
            ' mode.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

End Class
