' Data holder, derived from ListBaseModel, describing a group for online listing: descriptions,
' contact, age range, optional level and section keys, service type and text requirements. The
' constructor sets a fresh key, empty strings and zero ages.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Group_SelectOnLineAvailabilityModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember()> Property GroupID As Guid

    <DataMember()> Property GroupDsc As String
    <DataMember()> Property ContactName As String
    <DataMember()> Property FullDsc As String

    ''' <summary>
    ''' Byte keeps each age within 0 to 255, and both ages start at 0.
    ''' </summary>
    <DataMember()> Property AgeFrom As Byte
    <DataMember()> Property AgeTo As Byte

    <DataMember()> Property ActivityLevel As Guid?
    <DataMember()> Property ActivitySection As Guid?

    <DataMember()> Property ServiceType As Guid

    <DataMember()> Property Audience As String
    <DataMember()> Property MinimumRequirements As String
#End Region

    Public Sub New()
        Me.GroupID = Guid.NewGuid
        Me.GroupDsc = ""
        Me.ContactName = ""
        Me.FullDsc = ""

        Me.AgeFrom = 0
        Me.AgeTo = 0

        Me.ActivityLevel = Nothing
        Me.ActivitySection = Nothing

        Me.ServiceType = Guid.Empty

        Me.Audience = ""
        Me.MinimumRequirements = ""
    End Sub
End Class
