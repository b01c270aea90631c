' Holds a summary of one contact with names, email, town, postcode and map coordinates for list
' use. The constructor sets every string to empty, leaves the optional business type and consent
' review date as Nothing, and gives the contact a new Guid.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class BI_ContactModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property ContactID As Guid

    <DataMember()>
    Public Property ContactName As String

    <DataMember()>
    Public Property Individual As Boolean

    <DataMember()>
    Public Property Title As String

    <DataMember()>
    Public Property FirstName As String

    <DataMember()>
    Public Property MiddleName As String

    <DataMember()>
    Public Property LastName As String

    <DataMember()>
    Public Property KnownAs As String

    'Email/Telephone
    <DataMember()>
    Public Property Email As String

    <DataMember()>
    Public Property WorkEmail As String

    ''Address 
    <DataMember()>
    Public Property Town As String

    <DataMember()>
    Public Property PostCode As String

    ''' <summary>
    ''' Nullable, so Nothing rather than Guid.Empty marks a contact with no business type.
    ''' </summary>
    <DataMember()>
    Public Property BusinessType As Guid?

    <DataMember()>
    Public Property ConsentReviewDate As Date?

    'Used for Mapping Purposes
    <DataMember()>
    Public Property Longitude As Single

    <DataMember()>
    Public Property Latitude As Single

    Public Sub New()
        ContactID = Guid.NewGuid
        ContactName = ""
        Individual = False
        Title = ""
        FirstName = ""
        MiddleName = ""
        LastName = ""
        KnownAs = ""
        Email = ""
        WorkEmail = ""
        Town = ""
        PostCode = ""
        BusinessType = Nothing
        ConsentReviewDate = Nothing
        ' Longitude and Latitude start at 0.0, which is also a valid coordinate, so their values
        ' alone cannot show whether a contact has been placed on a map.
        Longitude = 0.0
        Latitude = 0.0
    End Sub

End Class
