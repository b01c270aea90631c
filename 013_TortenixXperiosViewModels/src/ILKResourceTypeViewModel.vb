' Declares a read-only view of a resource type over an LKResourceTypeModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKResourceTypeViewModel
    Inherits ILKBaseViewModel

    Property LKResourceTypeModel As LKResourceTypeModel

    ReadOnly Property ResourceTypeDsc As String
    ''' <summary>
    ''' Required, so every type belongs to a resource group.
    ''' </summary>
    ReadOnly Property ResourceGroup As Guid

End Interface
