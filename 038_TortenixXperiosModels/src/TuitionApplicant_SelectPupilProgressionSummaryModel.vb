Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_SelectPupilProgressionSummaryModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property PupilID As Guid?

    <DataMember>
    Public Property HireID As Guid?

    <DataMember>
    Public Property DOB As DateTime?

    ''' <summary>
    ''' Non-nullable, so an unset venue contact is Guid.Empty rather than Nothing.
    ''' </summary>
    <DataMember>
    Public Property VenueContactID As Guid = Guid.Empty

    <DataMember>
    Public Property VenueName As String = ""

    <DataMember>
    Public Property PupilFirstName As String = ""

    <DataMember>
    Public Property PupilLastName As String = ""

    <DataMember>
    Public Property ActivityDsc As String = ""

    <DataMember>
    Public Property ResourceGroupDsc As String

    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    <DataMember>
    Public Property AcademicYearNo As Integer = 0

    <DataMember>
    Public Property SchoolYearOffset As Integer = 0

    <DataMember>
    Public Property Remission As Guid?

    <DataMember>
    Public Property Subsidy As Guid?

    ''' <summary>
    ''' Three states: True, False, or Nothing when no value was supplied.
    ''' </summary>
    <DataMember>
    Public Property OfferApplicants As Boolean?

    <DataMember>
    Public Property SchoolID As Guid?

#End Region

End Class
