' Data-only record that adds serializable properties with starting values to ListBaseModel and
' declares no methods. Nothing here reads or checks the values, so callers fill each property
' after construction.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class ProspectusItem_SelectByVenueModel
    Inherits ListBaseModel

#Region "model properties"
    ''' <summary>
    ''' Each new instance gets its own random Guid, so an unfilled object never shares this key with
    ''' another. ServiceType and Activity, by contrast, start as Guid.Empty.
    ''' </summary>
    <DataMember> Public Property ProspectusItem As Guid = Guid.NewGuid
    <DataMember> Public Property HireAvailable As Boolean = False
    <DataMember> Public Property RequestCurrentLevel As Boolean = False
    <DataMember> Public Property AdditionalInformationForm As Guid?
    <DataMember> Public Property HireInformationForm As Guid?
    <DataMember> Public Property ServiceType As Guid = Guid.Empty
    <DataMember> Public Property TeacherID As Guid?
    <DataMember> Public Property FirstName As String = Nothing
    <DataMember> Public Property LastName As String = Nothing
    <DataMember> Public Property ContactName As String = ""
    <DataMember> Public Property Town As String = ""
    <DataMember> Public Property Title As String = ""
    <DataMember> Public Property DescriptionDetail As String = ""
    <DataMember> Public Property Activity As Guid = Guid.Empty
    ''' <summary>
    ''' The four rate slots are nullable and independent. Each description sits in the matching
    ''' numbered Dsc property, and this class does not keep the pairs in step.
    ''' </summary>
    <DataMember> Public Property ActivityRate1 As Guid?
    <DataMember> Public Property ActivityRate2 As Guid?
    <DataMember> Public Property ActivityRate3 As Guid?
    <DataMember> Public Property ActivityRate4 As Guid?
    <DataMember> Public Property ActivityRate1Dsc As String = Nothing
    <DataMember> Public Property ActivityRate2Dsc As String = Nothing
    <DataMember> Public Property ActivityRate3Dsc As String = Nothing
    <DataMember> Public Property ActivityRate4Dsc As String = Nothing

#End Region

#Region "Class Methods"

#End Region

End Class
