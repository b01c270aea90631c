' Wraps a single ContactActivity ID in a serializable list model; each new instance starts with a
' freshly generated random Guid.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SelectUnsentItemsSinceDateModel
    Inherits ListBaseModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        Me.ContactActivity = Guid.NewGuid()
    End Sub
#End Region

#Region "Properties"
    <DataMember>
    Public Property ContactActivity As Guid

#End Region
End Class
