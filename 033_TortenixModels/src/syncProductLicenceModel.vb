''' <summary>
''' Serializable licence record with the key, customer, product and licence count as DataMember
''' properties. Unlike LKProductLicenceModel, it has no Archive flag.
''' </summary>
Public Class syncProductLicenceModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <Runtime.Serialization.DataMember>
    Public Property ProductLicence As Guid

    <Runtime.Serialization.DataMember>
    Public Property CustomerID As Guid

    <Runtime.Serialization.DataMember>
    Public Property ProductID As Guid

    <Runtime.Serialization.DataMember>
    Public Property NoOfLicences As Integer

End Class
