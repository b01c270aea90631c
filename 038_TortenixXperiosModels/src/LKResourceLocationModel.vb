' Model for a resource location row, holding only its Guid key and description; ID returns
' ResourceLocation, so the key the interface expects comes without a second stored copy.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKResourceLocationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property ResourceLocation As Guid
    <DataMember()>
    Public Property ResourceLocationDsc As String

    Public Overloads Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public Overloads ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceLocation
        End Get
    End Property

End Class
