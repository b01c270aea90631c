Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' One product licence of a customer (tblProductLicence): how many licences of a product the
''' customer holds, held in the customer record card's ProductLicenceViewModelCollection. Read
''' from its model or, with no model loaded, from its lookup row; every setter writes to the
''' model and flags the licence and its collection as modified.
''' </summary>
Partial Public Class ProductLicenceViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Parent Collection"
    Private m_ParentCollection As ProductLicenceViewModelCollection
    Property ParentCollection As ProductLicenceViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ProductLicenceViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property
#End Region

#Region "Item Model Properties"
    Property ItemModel As ProductLicenceModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As ProductLicenceModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblProductLicence", "ProductLicence")>
    Property ProductLicence As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.ProductLicence
            If LKProductLicenceViewModel IsNot Nothing Then Return LKProductLicenceViewModel.ID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.ProductLicence
            If ChangePropertyValue(ItemModel.ProductLicence, value, "ProductLicence") Then RaisePropertyChanged("ProductLicence")
            SetModified("ProductLicence", OldValue)
        End Set
    End Property

    <VSEditor("tblProductLicence", "CustomerID")>
    Property CustomerID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.CustomerID
            If LKProductLicenceViewModel IsNot Nothing AndAlso LKProductLicenceViewModel.LKProductLicenceModel IsNot Nothing Then Return LKProductLicenceViewModel.LKProductLicenceModel.CustomerID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.CustomerID
            If ChangePropertyValue(ItemModel.CustomerID, value, "CustomerID") Then RaisePropertyChanged("CustomerID")
            SetModified("CustomerID", OldValue)
        End Set
    End Property

    <VSEditor("tblProductLicence", "ProductID")>
    Property ProductID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Empty
            If ItemModel IsNot Nothing Then Return ItemModel.ProductID
            If LKProductLicenceViewModel IsNot Nothing AndAlso LKProductLicenceViewModel.LKProductLicenceModel IsNot Nothing Then Return LKProductLicenceViewModel.LKProductLicenceModel.ProductID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            Dim OldValue As Guid = ItemModel.ProductID
            If ChangePropertyValue(ItemModel.ProductID, value, "ProductID") Then RaisePropertyChanged("ProductID")
            SetModified("ProductID", OldValue)
        End Set
    End Property

    <VSEditor("tblProductLicence", "NoOfLicences")>
    Property NoOfLicences As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 0
            If ItemModel IsNot Nothing Then Return ItemModel.NoOfLicences
            If LKProductLicenceViewModel IsNot Nothing AndAlso LKProductLicenceViewModel.LKProductLicenceModel IsNot Nothing Then Return LKProductLicenceViewModel.LKProductLicenceModel.NoOfLicences
            Return 0
        End Get
        Set(value As Integer)
            Dim OldValue As Integer = ItemModel.NoOfLicences
            If ChangePropertyValue(ItemModel.NoOfLicences, value, "NoOfLicences") Then RaisePropertyChanged("NoOfLicences")
            SetModified("NoOfLicences", OldValue)
        End Set
    End Property

    ''' <summary>
    ''' An attached licence flags its collection, a standalone one itself.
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
    Public ReadOnly Property LKProductLicenceViewModel As LKProductLicenceViewModel
        Get
            Return MyBase.LKViewModel
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal ParentCollection As ProductLicenceViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "ProductLicences"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub
#End Region

    Protected Overrides Sub LoadLinkedTables()
    End Sub

#Region "Save Routines"
    ''' <summary>
    ''' Queues the sync record: an added or modified licence with its values, a deleted one by
    ''' its key alone.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal ProductLicenceProxy As ProductLicenceProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim SyncModel As New syncProductLicenceModel With {.ProductLicence = ProductLicence, .CustomerID = CustomerID, .ProductID = ProductID, .NoOfLicences = NoOfLicences}
            Await ProductLicenceProxy.UpdateProductLicenceToSyncAsync(True, SyncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await ProductLicenceProxy.DeleteProductLicenceToSyncAsync(True, ProductLicence, False)
        End If
    End Function
#End Region

End Class
