' Serializable, method-free record tying a service request to a prospectus item and an activity
' description.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class Prospectus_SelectInappropriateServiceRequestsModel
    Inherits ListBaseModel

#Region "model properties"
    ''' <summary>
    ''' Starts as a fresh random Guid for each instance, while ProspectusItem starts empty.
    ''' </summary>
    <DataMember> Public Property ServiceRequest As Guid = Guid.NewGuid
    <DataMember> Public Property ProspectusItem As Guid = Guid.Empty
    <DataMember> Public Property ActivityDsc As String = ""

#End Region

#Region "Class Methods"

#End Region

End Class
