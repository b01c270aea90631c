''' <summary>
''' Join row linking CustomerID to ZendevioID; both keys are required.
''' </summary>
Public Interface ILKCustomerAssociationViewModel
    Inherits ILKBaseViewModel
    Property LKCustomerAssociationModel() As Models.LKCustomerAssociationModel
    ReadOnly Property CustomerID As Guid
    ReadOnly Property ZendevioID As Guid
End Interface
