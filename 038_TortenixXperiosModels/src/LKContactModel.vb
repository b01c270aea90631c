' Holds one contact record for shared row handling. It stores name parts, email, web and phone
' details, a postal address, coordinates, per-role archive flags, area Guids and account numbers.
' Through BaseModel and ILKRowBaseModel, code written against that interface reads any such row by
' its ID and Archive pair. ID is computed from ContactID on each read. Archive is a plain flag
' with no tie to the role-specific archive properties.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKContactModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()> Public Property ContactID As Guid
    <DataMember()> Public Property ContactName As String
    ''' <summary>
    ''' The contact's part in the record that lists it (CORE_CONTACTTYPEENUM), where a list gives one.
    ''' </summary>
    <System.Text.Json.Serialization.JsonIgnore()> Public Property ContactTypeID As Integer
    <DataMember()> Public Property Individual As Boolean
    <DataMember()> Public Property Title As String
    <DataMember()> Public Property FirstName As String
    <DataMember()> Public Property MiddleName As String
    <DataMember()> Public Property LastName As String
    <DataMember()> Public Property KnownAs As String
    <DataMember()> Public Property Email As String
    <DataMember()> Public Property WorkEmail As String
    <DataMember()> Public Property WebSiteURL As String
    <DataMember()> Public Property LandLine1 As String
    <DataMember()> Public Property LandLine2 As String
    <DataMember()> Public Property Mobile1 As String
    <DataMember()> Public Property Mobile2 As String
    <DataMember()> Public Property AddressLine1 As String
    <DataMember()> Public Property AddressLine2 As String
    <DataMember()> Public Property Town As String
    <DataMember()> Public Property County As String
    <DataMember()> Public Property PostCode As String
    <DataMember()> Public Property CountryCode As String
    ''' <summary>
    ''' CreatedDate is not nullable, so an unset value is Date.MinValue, while ActiveToDate and
    ''' AnonymisedDate can be Nothing.
    ''' </summary>
    <DataMember()> Public Property CreatedDate As Date
    <DataMember()> Public Property ActiveToDate As Date?
    <DataMember()> Public Property ContactCategory As Integer
    <DataMember()> Public Property Notes As String
    <DataMember()> Public Property ZendevioContactID As Guid?
    <DataMember()> Public Property BusinessType As Guid?
    ''' <summary>
    ''' Longitude and Latitude default to 0 as Single, so an unset position reads the same as
    ''' coordinates 0, 0.
    ''' </summary>
    <DataMember()> Public Property Longitude As Single
    <DataMember()> Public Property Latitude As Single
    <DataMember()> Public Property BlockAllCommunication As Boolean
    <DataMember()> Public Property Tags As String
    <DataMember()> Public Property AnonymisedDate As Date?
    ''' <summary>
    ''' Each role's archive flag is a separate Boolean, and none of them is read or set by Archive
    ''' below.
    ''' </summary>
    <DataMember()> Public Property UserArchive As Boolean
    <DataMember()> Public Property DebtorArchive As Boolean
    <DataMember()> Public Property SchoolArchive As Boolean
    <DataMember()> Public Property CentreArchive As Boolean
    <DataMember()> Public Property TeacherArchive As Boolean
    <DataMember()> Public Property BookerArchive As Boolean
    <DataMember()> Public Property PupilArchive As Boolean
    <DataMember()> Public Property RepairerArchive As Boolean
    <DataMember()> Public Property CustomerArchive As Boolean
    <DataMember()> Public Property AccountNo As String
    <DataMember()> Public Property CustomerNo As Integer
    <DataMember()> Public Property SchoolArea As Guid?
    <DataMember()> Public Property CentreArea As Guid?
    <DataMember()> Public Property TeacherArea As Guid?
    <DataMember()> Public Property SchoolName As String

    ''' <summary>
    ''' Unlike the fields above, Archive carries no DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' No separate key is stored, so assigning ContactID changes ID at once.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactID
        End Get
    End Property
End Class
