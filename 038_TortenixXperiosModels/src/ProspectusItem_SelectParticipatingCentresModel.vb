' Serializable, method-free record holding a contact, its town, a local authority description and
' a count.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class ProspectusItem_SelectParticipatingCentresModel
    Inherits ListBaseModel

#Region "model properties"
    <DataMember> Public Property ContactID As Guid = Guid.NewGuid
    <DataMember> Public Property ContactName As String = ""
    <DataMember> Public Property Town As String = ""
    <DataMember> Public Property LocalAuthorityDsc As String = ""
    ''' <summary>
    ''' Nullable with no default, so an unset count stays distinguishable from a count of zero.
    ''' </summary>
    <DataMember> Public Property ProspectusCount As Integer? = Nothing

#End Region

#Region "Class Methods"

#End Region

End Class
