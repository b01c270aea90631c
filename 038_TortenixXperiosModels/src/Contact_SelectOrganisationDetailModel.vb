' List model describing an organisation contact: an identifier, a name and an integer category,
' plus optional business and school classification IDs, each paired with a description string. The
' constructor assigns all nine properties, so a new instance is fully populated before it is
' serialized or bound.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectOrganisationDetail Model
''' </summary>
Public Class Contact_SelectOrganisationDetailModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.new()
        ContactID = Guid.NewGuid()
        ContactName = ""
        ' The optional classification IDs and their descriptions start as Nothing, unlike
        ' ContactName, which starts as an empty string.
        BusinessType = Nothing
        ContactCategory = 0
        BusinessTypeDsc = Nothing
        SchoolType = Nothing
        SchoolCategory = Nothing
        SchoolCategoryDsc = Nothing
        SchoolTypeDsc = Nothing
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ContactID() As Guid
    <DataMember()> _
    Public Property ContactName() As String
    <DataMember()> _
    Public Property BusinessType() As Guid?
    <DataMember()> _
    Public Property ContactCategory() As Integer
    <DataMember()> _
    Public Property BusinessTypeDsc() As String
    <DataMember()> _
    Public Property SchoolType() As Guid?
    <DataMember()> _
    Public Property SchoolCategory() As Guid?
    <DataMember()> _
    Public Property SchoolCategoryDsc() As String
    <DataMember()> _
    Public Property SchoolTypeDsc() As String


#End Region

End Class
