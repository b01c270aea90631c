' Serializable, method-free record holding a contact, its town, a local authority description and
' a count.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class ProspectusItem_SelectParticipatingSchoolsModel
    Inherits ListBaseModel

#Region "model properties"
    <DataMember> Public Property ContactID As Guid = Guid.NewGuid
    <DataMember> Public Property ContactName As String = ""
    <DataMember> Public Property Town As String = ""
    <DataMember> Public Property LocalAuthorityDsc As String = ""
    ''' <summary>
    ''' Unlike the centres model, this count is not nullable, so a missing value reads as 0.
    ''' </summary>
    <DataMember> Public Property ProspectusCount As Integer = 0
#End Region

#Region "Class Methods"

#End Region

End Class
