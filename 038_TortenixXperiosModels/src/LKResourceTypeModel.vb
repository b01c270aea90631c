' Model for a resource type row whose ResourceGroup holds a Guid of the same kind as
' LKResourceGroupModel.ResourceGroup, that model's ID; this model's own ID returns ResourceType.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKResourceTypeModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceType As Guid
    <DataMember()>
    Public Property ResourceTypeDsc As String
    <DataMember()>
    Public Property ResourceGroup As Guid


    Public Overloads Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceType
        End Get
    End Property
End Class
