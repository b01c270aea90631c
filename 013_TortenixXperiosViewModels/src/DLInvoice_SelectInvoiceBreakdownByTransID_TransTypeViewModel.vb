Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' One row of an invoice's line breakdown (DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel),
''' held in DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection.
''' </summary>
Public Class DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection
        Get
            Return CType(ParentListCollection, DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Linked ItemModel
    ''' </summary>
    Public Property ItemModel As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel
        Get
            Return CType(ItemModelBase, DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel)
        End Get
        Set(value As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel)
            ItemModelBase = value
        End Set
    End Property

    Public Sub New(ParentCollection As DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection, Attach As Boolean)
        MyBase.New()

        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection

            Attached = Attach
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ItemTypeDsc = "DLInvoice_SelectInvoiceBreakdownByTransID_TransTypes"

        InitialiseViewModel()

    End Sub

End Class
