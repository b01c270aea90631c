' Holds an optional Guid and a description string as DataMember properties, and the constructor
' leaves both without a value.
Imports System.Runtime.Serialization

Public Class ActivityRate_SelectByProspectusItemModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Property Declarations"

    Private _ActivityRate As Guid?
    <DataMember()>
    Public Property ActivityRate As Guid?
        Get
            Return Me._ActivityRate
        End Get
        Set(ByVal value As Guid?)
            Me._ActivityRate = value
        End Set
    End Property

    Private _ActivityRateDsc As String
    <DataMember()>
    Public Property ActivityRateDsc As String
        Get
            Return Me._ActivityRateDsc
        End Get
        Set(ByVal value As String)
            Me._ActivityRateDsc = value
        End Set
    End Property

#End Region

    Public Sub New()
        _ActivityRate = Nothing
        ' Unlike the other models here, the description starts as Nothing rather than an empty
        ' string, so code that reads ActivityRateDsc before it is set receives a null reference.
        _ActivityRateDsc = Nothing
    End Sub

End Class
