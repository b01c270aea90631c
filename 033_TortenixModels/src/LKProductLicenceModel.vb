''' <summary>
''' Records an Integer count of licences linking a customer Guid to a product Guid. The interface ID
''' is read-only and returns the ProductLicence Guid, and Archive is a plain settable flag.
''' </summary>
Public Class LKProductLicenceModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel

    Public Property ProductLicence As Guid
    Public Property CustomerID As Guid
    Public Property ProductID As Guid
    Public Property NoOfLicences As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ProductLicence
        End Get
    End Property
End Class
