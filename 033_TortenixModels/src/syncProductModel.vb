''' <summary>
''' Serializable product record mirroring LKProductModel's ProductID, ProductName and Archive,
''' without the ID property.
''' </summary>
Public Class syncProductModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <Runtime.Serialization.DataMember>
    Public Property ProductID As Guid

    <Runtime.Serialization.DataMember>
    Public Property ProductName As String

    <Runtime.Serialization.DataMember>
    Public Property Archive As Boolean

End Class
