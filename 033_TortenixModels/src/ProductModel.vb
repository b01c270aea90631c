' Defines a product record card whose description, table and unique ID come from ProductName and
' the ProductID Guid, which the constructor sets to a new value.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ProductModel
    Inherits RecordCardBaseModel

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Read live from ProductName, so it is "" until a name is assigned.
            Return Me.ProductName
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblProduct"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ProductID
        End Get
    End Property

    Public Sub New()
        Me.ProductID = Guid.NewGuid()
        Me.ProductName = ""
        ' Archive is inherited from the base model; a new product always starts unarchived.
        Me.Archive = False
    End Sub

    <DataMember()>
    Public Property ProductID As Guid
    <DataMember()>
    Public Property ProductName As String

End Class
