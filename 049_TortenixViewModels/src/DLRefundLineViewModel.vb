Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' One line of a refund (tblDLRefundLine): how much is paid back, and how (refund type, the card
''' payment refunded or a manual reference). Read from its model, or from the lookup row when no
''' model is loaded; every setter writes to the model and flags the line, its parent collection
''' when attached, and the changed property as modified.
''' </summary>
Public Class DLRefundLineViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ParentCollection As DLRefundLineViewModelCollection

    Public Shadows Property ParentCollection As DLRefundLineViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As DLRefundLineViewModelCollection)
            If MyBase.ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    Public Property ItemModel As DLRefundLineModel
        Get
            Return CType(MyBase.ItemModelBase, DLRefundLineModel)
        End Get
        Set(value As DLRefundLineModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property LKDLRefundLineViewModel As LKDLRefundLineViewModel
        Get
            Return CType(LKViewModel, LKDLRefundLineViewModel)
        End Get
    End Property

    Public Sub New(ParentCollection As DLRefundLineViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing)
        Me.ParentCollection = ParentCollection
        Me.ItemModel = CType(ItemModel, DLRefundLineModel)
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        Me.ParentCollection.CurrentListViewModel = Me
        ItemTypeDsc = "DLRefundLines"
    End Sub

    Public Shared ReadOnly Property DLRefundLineViewModel_DesignMode As DLRefundLineViewModel
        Get
            Dim NewViewModel As New DLRefundLineViewModel(New DLRefundLineViewModelCollection, True, New DLRefundLineModel, Nothing)
            Return NewViewModel
        End Get
    End Property

    ''' <summary>
    ''' Writes one field of the model, then flags the model, the parent collection (when attached),
    ''' this line and the property as modified.
    ''' </summary>
    Private Sub SetField(Of T)(ByRef Field As T, value As T, PropertyName As String)
        Dim oldvalue As T = Field
        If MyBase.ChangePropertyValue(Field, value, PropertyName) Then RaisePropertyChanged(PropertyName)
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(PropertyName, oldvalue)
    End Sub

    <VSEditor("tblDLRefundLine", "TransLineID")>
    Public Property TransLineID As Guid
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.TransLineID
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.TransLineID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            SetField(ItemModel.TransLineID, value, "TransLineID")
        End Set
    End Property

    <VSEditor("tblDLRefundLine", "TransID")>
    Public Property TransID As Guid
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.TransID
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.TransID
            Return Guid.Empty
        End Get
        Set(value As Guid)
            SetField(ItemModel.TransID, value, "TransID")
        End Set
    End Property

    <VSEditor("tblDLRefundLine", "RefundType")>
    Public Property RefundType As Byte?
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.RefundType
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.RefundType
            Return Nothing
        End Get
        Set(value As Byte?)
            If Not value.HasValue Then Return
            SetField(ItemModel.RefundType, value.Value, "RefundType")
        End Set
    End Property

    <VSEditor("tblDLRefundLine", "CardTransaction")>
    Public Property CardTransaction As Guid?
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.CardTransaction
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.CardTransaction
            Return Nothing
        End Get
        Set(value As Guid?)
            SetField(ItemModel.CardTransaction, value, "CardTransaction")
        End Set
    End Property

    <VSEditor("tblDLRefundLine", "ManualRef")>
    Public Property ManualRef As String
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.ManualRef
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.ManualRef
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            SetField(ItemModel.ManualRef, value, "ManualRef")
        End Set
    End Property

    <VSEditor("tblDLRefundLine", "TransValue")>
    Public Property TransValue As Decimal
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.TransValue
            If LKDLRefundLineViewModel IsNot Nothing Then Return LKDLRefundLineViewModel.TransValue
            Return 0
        End Get
        Set(value As Decimal)
            SetField(ItemModel.TransValue, value, "TransValue")
        End Set
    End Property

End Class
